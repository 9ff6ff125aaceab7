Partial Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblﾐｯｸｽﾏｯﾁ番号 = New System.Windows.Forms.Label
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.lblMemo1 = New System.Windows.Forms.Label
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.lbl処理区分 = New System.Windows.Forms.Label
        Me.lbl店舗コード = New System.Windows.Forms.Label
        Me.lbl適用日付 = New System.Windows.Forms.Label
        Me.lbl適用戻日 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl一段設定 = New System.Windows.Forms.Label
        Me.lbl二段設定 = New System.Windows.Forms.Label
        Me.lbl三段設定 = New System.Windows.Forms.Label
        Me.lbl適用時間 = New System.Windows.Forms.Label
        Me.lbl適用戻時間 = New System.Windows.Forms.Label
        Me.txt適用戻時間 = New NnsTextBox.NnsTextBox
        Me.txt適用時間 = New NnsTextBox.NnsTextBox
        Me.txt金額３ = New NnsTextBox.NnsTextBox
        Me.txt数量３ = New NnsTextBox.NnsTextBox
        Me.txt金額２ = New NnsTextBox.NnsTextBox
        Me.txt数量２ = New NnsTextBox.NnsTextBox
        Me.txt金額１ = New NnsTextBox.NnsTextBox
        Me.txt数量１ = New NnsTextBox.NnsTextBox
        Me.txt適用戻日 = New NnsTextBox.NnsTextBox
        Me.txt適用日付 = New NnsTextBox.NnsTextBox
        Me.txtTENPO = New NnsTextBox.NnsTextBox
        Me.txtCD = New NnsTextBox.NnsTextBox
        Me.lbl店舗名称 = New System.Windows.Forms.Label
        Me.txtﾐｯｸｽﾏｯﾁ名 = New NnsTextBox.NnsTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblミックスマッチコメント = New System.Windows.Forms.Label
        Me.mrsSYOHN = New GrapeCity.Win.MultiRow.GcMultiRow()
        Me.Template11 = New H1218NI.mrsSYOHN()
        CType(Me.mrsSYOHN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblﾐｯｸｽﾏｯﾁ番号
        '
        Me.lblﾐｯｸｽﾏｯﾁ番号.BackColor = System.Drawing.Color.Transparent
        Me.lblﾐｯｸｽﾏｯﾁ番号.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblﾐｯｸｽﾏｯﾁ番号.Location = New System.Drawing.Point(31, 126)
        Me.lblﾐｯｸｽﾏｯﾁ番号.Name = "lblﾐｯｸｽﾏｯﾁ番号"
        Me.lblﾐｯｸｽﾏｯﾁ番号.Size = New System.Drawing.Size(124, 20)
        Me.lblﾐｯｸｽﾏｯﾁ番号.TabIndex = 0
        Me.lblﾐｯｸｽﾏｯﾁ番号.Text = "ﾐｯｸｽﾏｯﾁ番号*:"
        Me.lblﾐｯｸｽﾏｯﾁ番号.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 0
        Me.CntFP.TabStop = False
        '
        'lblMemo1
        '
        Me.lblMemo1.BackColor = System.Drawing.Color.Transparent
        Me.lblMemo1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemo1.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo1.Location = New System.Drawing.Point(6, 580)
        Me.lblMemo1.Name = "lblMemo1"
        Me.lblMemo1.Size = New System.Drawing.Size(996, 24)
        Me.lblMemo1.TabIndex = 0
        Me.lblMemo1.Text = "店舗コードを入力してください　１－９９９"
        Me.lblMemo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 0
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.LightGreen
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 60)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(256, 32)
        Me.lbl処理区分.TabIndex = 0
        '
        'lbl店舗コード
        '
        Me.lbl店舗コード.BackColor = System.Drawing.Color.Transparent
        Me.lbl店舗コード.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗コード.Location = New System.Drawing.Point(31, 97)
        Me.lbl店舗コード.Name = "lbl店舗コード"
        Me.lbl店舗コード.Size = New System.Drawing.Size(124, 20)
        Me.lbl店舗コード.TabIndex = 56
        Me.lbl店舗コード.Text = "店舗コード*:"
        Me.lbl店舗コード.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl適用日付
        '
        Me.lbl適用日付.BackColor = System.Drawing.Color.Transparent
        Me.lbl適用日付.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl適用日付.Location = New System.Drawing.Point(31, 163)
        Me.lbl適用日付.Name = "lbl適用日付"
        Me.lbl適用日付.Size = New System.Drawing.Size(124, 20)
        Me.lbl適用日付.TabIndex = 57
        Me.lbl適用日付.Text = "適用日:"
        Me.lbl適用日付.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl適用戻日
        '
        Me.lbl適用戻日.BackColor = System.Drawing.Color.Transparent
        Me.lbl適用戻日.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl適用戻日.Location = New System.Drawing.Point(285, 162)
        Me.lbl適用戻日.Name = "lbl適用戻日"
        Me.lbl適用戻日.Size = New System.Drawing.Size(124, 20)
        Me.lbl適用戻日.TabIndex = 6
        Me.lbl適用戻日.Text = "適用戻日:"
        Me.lbl適用戻日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(751, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 20)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "数量"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl一段設定
        '
        Me.lbl一段設定.BackColor = System.Drawing.Color.Transparent
        Me.lbl一段設定.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl一段設定.Location = New System.Drawing.Point(621, 121)
        Me.lbl一段設定.Name = "lbl一段設定"
        Me.lbl一段設定.Size = New System.Drawing.Size(124, 20)
        Me.lbl一段設定.TabIndex = 61
        Me.lbl一段設定.Text = "一段設定:"
        Me.lbl一段設定.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl二段設定
        '
        Me.lbl二段設定.BackColor = System.Drawing.Color.Transparent
        Me.lbl二段設定.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl二段設定.Location = New System.Drawing.Point(621, 146)
        Me.lbl二段設定.Name = "lbl二段設定"
        Me.lbl二段設定.Size = New System.Drawing.Size(124, 20)
        Me.lbl二段設定.TabIndex = 63
        Me.lbl二段設定.Text = "二段設定:"
        Me.lbl二段設定.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl三段設定
        '
        Me.lbl三段設定.BackColor = System.Drawing.Color.Transparent
        Me.lbl三段設定.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl三段設定.Location = New System.Drawing.Point(621, 172)
        Me.lbl三段設定.Name = "lbl三段設定"
        Me.lbl三段設定.Size = New System.Drawing.Size(124, 20)
        Me.lbl三段設定.TabIndex = 65
        Me.lbl三段設定.Text = "三段設定:"
        Me.lbl三段設定.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl適用時間
        '
        Me.lbl適用時間.BackColor = System.Drawing.Color.Transparent
        Me.lbl適用時間.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl適用時間.Location = New System.Drawing.Point(31, 186)
        Me.lbl適用時間.Name = "lbl適用時間"
        Me.lbl適用時間.Size = New System.Drawing.Size(124, 20)
        Me.lbl適用時間.TabIndex = 84
        Me.lbl適用時間.Text = "時間:"
        Me.lbl適用時間.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl適用戻時間
        '
        Me.lbl適用戻時間.BackColor = System.Drawing.Color.Transparent
        Me.lbl適用戻時間.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl適用戻時間.Location = New System.Drawing.Point(285, 186)
        Me.lbl適用戻時間.Name = "lbl適用戻時間"
        Me.lbl適用戻時間.Size = New System.Drawing.Size(124, 20)
        Me.lbl適用戻時間.TabIndex = 86
        Me.lbl適用戻時間.Text = "時間:"
        Me.lbl適用戻時間.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt適用戻時間
        '
        Me.txt適用戻時間.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt適用戻時間.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt適用戻時間.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt適用戻時間.Location = New System.Drawing.Point(412, 188)
        Me.txt適用戻時間.MaxLength = 4
        Me.txt適用戻時間.Name = "txt適用戻時間"
        Me.txt適用戻時間.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt適用戻時間.NnsDecimal = 0
        Me.txt適用戻時間.NnsDefault = ""
        Me.txt適用戻時間.NnsErrValue = False
        Me.txt適用戻時間.NnsExitCheck = True
        Me.txt適用戻時間.NnsFormat = "00:00"
        Me.txt適用戻時間.NnsMaxByte = 4
        Me.txt適用戻時間.NnsMaxValue = CType(2359, Long)
        Me.txt適用戻時間.NnsMinValue = CType(0, Long)
        Me.txt適用戻時間.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TIME
        Me.txt適用戻時間.NnsMsg = "入力は 時分 です。"
        Me.txt適用戻時間.NnsNextFocus = True
        Me.txt適用戻時間.NnsOnlyChar = ""
        Me.txt適用戻時間.NnsSelAll = True
        Me.txt適用戻時間.Nnsﾏｲﾅｽ = False
        Me.txt適用戻時間.Size = New System.Drawing.Size(55, 20)
        Me.txt適用戻時間.TabIndex = 8
        Me.txt適用戻時間.Tag = "8"
        Me.txt適用戻時間.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt適用時間
        '
        Me.txt適用時間.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt適用時間.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt適用時間.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt適用時間.Location = New System.Drawing.Point(161, 187)
        Me.txt適用時間.MaxLength = 4
        Me.txt適用時間.Name = "txt適用時間"
        Me.txt適用時間.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt適用時間.NnsDecimal = 0
        Me.txt適用時間.NnsDefault = ""
        Me.txt適用時間.NnsErrValue = False
        Me.txt適用時間.NnsExitCheck = True
        Me.txt適用時間.NnsFormat = "00:00"
        Me.txt適用時間.NnsMaxByte = 4
        Me.txt適用時間.NnsMaxValue = CType(2359, Long)
        Me.txt適用時間.NnsMinValue = CType(0, Long)
        Me.txt適用時間.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TIME
        Me.txt適用時間.NnsMsg = "入力は 時分 です。"
        Me.txt適用時間.NnsNextFocus = True
        Me.txt適用時間.NnsOnlyChar = ""
        Me.txt適用時間.NnsSelAll = True
        Me.txt適用時間.Nnsﾏｲﾅｽ = False
        Me.txt適用時間.Size = New System.Drawing.Size(55, 20)
        Me.txt適用時間.TabIndex = 6
        Me.txt適用時間.Tag = "6"
        Me.txt適用時間.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt金額３
        '
        Me.txt金額３.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt金額３.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt金額３.Location = New System.Drawing.Point(807, 172)
        Me.txt金額３.MaxLength = 7
        Me.txt金額３.Name = "txt金額３"
        Me.txt金額３.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt金額３.NnsDecimal = 0
        Me.txt金額３.NnsDefault = ""
        Me.txt金額３.NnsErrValue = False
        Me.txt金額３.NnsExitCheck = True
        Me.txt金額３.NnsFormat = "#,###,##0"
        Me.txt金額３.NnsMaxByte = 7
        Me.txt金額３.NnsMaxValue = CType(9999999, Long)
        Me.txt金額３.NnsMinValue = CType(0, Long)
        Me.txt金額３.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt金額３.NnsMsg = "入力は 0-9999999 です。"
        Me.txt金額３.NnsNextFocus = True
        Me.txt金額３.NnsOnlyChar = ""
        Me.txt金額３.NnsSelAll = True
        Me.txt金額３.Nnsﾏｲﾅｽ = False
        Me.txt金額３.Size = New System.Drawing.Size(80, 20)
        Me.txt金額３.TabIndex = 14
        Me.txt金額３.Tag = "14"
        Me.txt金額３.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt数量３
        '
        Me.txt数量３.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt数量３.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt数量３.Location = New System.Drawing.Point(751, 172)
        Me.txt数量３.MaxLength = 3
        Me.txt数量３.Name = "txt数量３"
        Me.txt数量３.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt数量３.NnsDecimal = 0
        Me.txt数量３.NnsDefault = ""
        Me.txt数量３.NnsErrValue = False
        Me.txt数量３.NnsExitCheck = True
        Me.txt数量３.NnsFormat = "##0"
        Me.txt数量３.NnsMaxByte = 3
        Me.txt数量３.NnsMaxValue = CType(999, Long)
        Me.txt数量３.NnsMinValue = CType(0, Long)
        Me.txt数量３.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt数量３.NnsMsg = "入力は 0-999 です。"
        Me.txt数量３.NnsNextFocus = True
        Me.txt数量３.NnsOnlyChar = ""
        Me.txt数量３.NnsSelAll = True
        Me.txt数量３.Nnsﾏｲﾅｽ = False
        Me.txt数量３.Size = New System.Drawing.Size(50, 20)
        Me.txt数量３.TabIndex = 13
        Me.txt数量３.Tag = "13"
        Me.txt数量３.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt金額２
        '
        Me.txt金額２.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt金額２.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt金額２.Location = New System.Drawing.Point(807, 146)
        Me.txt金額２.MaxLength = 7
        Me.txt金額２.Name = "txt金額２"
        Me.txt金額２.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt金額２.NnsDecimal = 0
        Me.txt金額２.NnsDefault = ""
        Me.txt金額２.NnsErrValue = False
        Me.txt金額２.NnsExitCheck = True
        Me.txt金額２.NnsFormat = "#,###,##0"
        Me.txt金額２.NnsMaxByte = 7
        Me.txt金額２.NnsMaxValue = CType(9999999, Long)
        Me.txt金額２.NnsMinValue = CType(0, Long)
        Me.txt金額２.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt金額２.NnsMsg = "入力は 0-9999999 です。"
        Me.txt金額２.NnsNextFocus = True
        Me.txt金額２.NnsOnlyChar = ""
        Me.txt金額２.NnsSelAll = True
        Me.txt金額２.Nnsﾏｲﾅｽ = False
        Me.txt金額２.Size = New System.Drawing.Size(80, 20)
        Me.txt金額２.TabIndex = 12
        Me.txt金額２.Tag = "12"
        Me.txt金額２.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt数量２
        '
        Me.txt数量２.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt数量２.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt数量２.Location = New System.Drawing.Point(751, 147)
        Me.txt数量２.MaxLength = 3
        Me.txt数量２.Name = "txt数量２"
        Me.txt数量２.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt数量２.NnsDecimal = 0
        Me.txt数量２.NnsDefault = ""
        Me.txt数量２.NnsErrValue = False
        Me.txt数量２.NnsExitCheck = True
        Me.txt数量２.NnsFormat = "##0"
        Me.txt数量２.NnsMaxByte = 3
        Me.txt数量２.NnsMaxValue = CType(999, Long)
        Me.txt数量２.NnsMinValue = CType(0, Long)
        Me.txt数量２.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt数量２.NnsMsg = "入力は 0-999 です。"
        Me.txt数量２.NnsNextFocus = True
        Me.txt数量２.NnsOnlyChar = ""
        Me.txt数量２.NnsSelAll = True
        Me.txt数量２.Nnsﾏｲﾅｽ = False
        Me.txt数量２.Size = New System.Drawing.Size(50, 20)
        Me.txt数量２.TabIndex = 11
        Me.txt数量２.Tag = "11"
        Me.txt数量２.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt金額１
        '
        Me.txt金額１.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt金額１.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt金額１.Location = New System.Drawing.Point(807, 122)
        Me.txt金額１.MaxLength = 7
        Me.txt金額１.Name = "txt金額１"
        Me.txt金額１.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt金額１.NnsDecimal = 0
        Me.txt金額１.NnsDefault = ""
        Me.txt金額１.NnsErrValue = False
        Me.txt金額１.NnsExitCheck = True
        Me.txt金額１.NnsFormat = "#,###,##0"
        Me.txt金額１.NnsMaxByte = 7
        Me.txt金額１.NnsMaxValue = CType(9999999, Long)
        Me.txt金額１.NnsMinValue = CType(0, Long)
        Me.txt金額１.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt金額１.NnsMsg = "入力は 0-9999999 です。"
        Me.txt金額１.NnsNextFocus = True
        Me.txt金額１.NnsOnlyChar = ""
        Me.txt金額１.NnsSelAll = True
        Me.txt金額１.Nnsﾏｲﾅｽ = False
        Me.txt金額１.Size = New System.Drawing.Size(80, 20)
        Me.txt金額１.TabIndex = 10
        Me.txt金額１.Tag = "10"
        Me.txt金額１.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt数量１
        '
        Me.txt数量１.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt数量１.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt数量１.Location = New System.Drawing.Point(751, 122)
        Me.txt数量１.MaxLength = 3
        Me.txt数量１.Name = "txt数量１"
        Me.txt数量１.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt数量１.NnsDecimal = 0
        Me.txt数量１.NnsDefault = ""
        Me.txt数量１.NnsErrValue = False
        Me.txt数量１.NnsExitCheck = True
        Me.txt数量１.NnsFormat = "##0"
        Me.txt数量１.NnsMaxByte = 3
        Me.txt数量１.NnsMaxValue = CType(999, Long)
        Me.txt数量１.NnsMinValue = CType(0, Long)
        Me.txt数量１.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txt数量１.NnsMsg = "入力は 0-999 です。"
        Me.txt数量１.NnsNextFocus = True
        Me.txt数量１.NnsOnlyChar = ""
        Me.txt数量１.NnsSelAll = True
        Me.txt数量１.Nnsﾏｲﾅｽ = False
        Me.txt数量１.Size = New System.Drawing.Size(50, 20)
        Me.txt数量１.TabIndex = 9
        Me.txt数量１.Tag = "9"
        Me.txt数量１.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt適用戻日
        '
        Me.txt適用戻日.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt適用戻日.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt適用戻日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt適用戻日.Location = New System.Drawing.Point(412, 163)
        Me.txt適用戻日.MaxLength = 10
        Me.txt適用戻日.Name = "txt適用戻日"
        Me.txt適用戻日.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt適用戻日.NnsDecimal = 0
        Me.txt適用戻日.NnsDefault = ""
        Me.txt適用戻日.NnsErrValue = False
        Me.txt適用戻日.NnsExitCheck = True
        Me.txt適用戻日.NnsFormat = "0000/00/00"
        Me.txt適用戻日.NnsMaxByte = 10
        Me.txt適用戻日.NnsMaxValue = CType(99999999, Long)
        Me.txt適用戻日.NnsMinValue = CType(0, Long)
        Me.txt適用戻日.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt適用戻日.NnsMsg = "入力は 日付 です。"
        Me.txt適用戻日.NnsNextFocus = True
        Me.txt適用戻日.NnsOnlyChar = ""
        Me.txt適用戻日.NnsSelAll = True
        Me.txt適用戻日.Nnsﾏｲﾅｽ = False
        Me.txt適用戻日.Size = New System.Drawing.Size(99, 20)
        Me.txt適用戻日.TabIndex = 7
        Me.txt適用戻日.Tag = "7"
        Me.txt適用戻日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt適用日付
        '
        Me.txt適用日付.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt適用日付.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt適用日付.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt適用日付.Location = New System.Drawing.Point(161, 163)
        Me.txt適用日付.MaxLength = 10
        Me.txt適用日付.Name = "txt適用日付"
        Me.txt適用日付.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txt適用日付.NnsDecimal = 0
        Me.txt適用日付.NnsDefault = ""
        Me.txt適用日付.NnsErrValue = False
        Me.txt適用日付.NnsExitCheck = True
        Me.txt適用日付.NnsFormat = "0000/00/00"
        Me.txt適用日付.NnsMaxByte = 10
        Me.txt適用日付.NnsMaxValue = CType(99999999, Long)
        Me.txt適用日付.NnsMinValue = CType(0, Long)
        Me.txt適用日付.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt適用日付.NnsMsg = "入力は 日付 です。"
        Me.txt適用日付.NnsNextFocus = True
        Me.txt適用日付.NnsOnlyChar = ""
        Me.txt適用日付.NnsSelAll = True
        Me.txt適用日付.Nnsﾏｲﾅｽ = False
        Me.txt適用日付.Size = New System.Drawing.Size(99, 20)
        Me.txt適用日付.TabIndex = 5
        Me.txt適用日付.Tag = "5"
        Me.txt適用日付.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTENPO
        '
        Me.txtTENPO.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtTENPO.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTENPO.HideSelection = False
        Me.txtTENPO.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTENPO.Location = New System.Drawing.Point(161, 98)
        Me.txtTENPO.MaxLength = 5
        Me.txtTENPO.Name = "txtTENPO"
        Me.txtTENPO.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txtTENPO.NnsDecimal = 0
        Me.txtTENPO.NnsDefault = ""
        Me.txtTENPO.NnsErrValue = False
        Me.txtTENPO.NnsExitCheck = True
        Me.txtTENPO.NnsFormat = ""
        Me.txtTENPO.NnsMaxByte = 5
        Me.txtTENPO.NnsMaxValue = CType(99999, Long)
        Me.txtTENPO.NnsMinValue = CType(0, Long)
        Me.txtTENPO.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txtTENPO.NnsMsg = "入力は 0-99999 です。"
        Me.txtTENPO.NnsNextFocus = True
        Me.txtTENPO.NnsOnlyChar = ""
        Me.txtTENPO.NnsSelAll = True
        Me.txtTENPO.Nnsﾏｲﾅｽ = False
        Me.txtTENPO.Size = New System.Drawing.Size(55, 20)
        Me.txtTENPO.TabIndex = 2
        Me.txtTENPO.Tag = "2"
        Me.txtTENPO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCD
        '
        Me.txtCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCD.Location = New System.Drawing.Point(161, 126)
        Me.txtCD.MaxLength = 3
        Me.txtCD.Name = "txtCD"
        Me.txtCD.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txtCD.NnsDecimal = 0
        Me.txtCD.NnsDefault = ""
        Me.txtCD.NnsErrValue = False
        Me.txtCD.NnsExitCheck = True
        Me.txtCD.NnsFormat = ""
        Me.txtCD.NnsMaxByte = 3
        Me.txtCD.NnsMaxValue = CType(999, Long)
        Me.txtCD.NnsMinValue = CType(0, Long)
        Me.txtCD.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.LNUM
        Me.txtCD.NnsMsg = "入力は 0-999 です。"
        Me.txtCD.NnsNextFocus = True
        Me.txtCD.NnsOnlyChar = ""
        Me.txtCD.NnsSelAll = True
        Me.txtCD.Nnsﾏｲﾅｽ = False
        Me.txtCD.Size = New System.Drawing.Size(55, 20)
        Me.txtCD.TabIndex = 3
        Me.txtCD.Tag = "3"
        Me.txtCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗名称
        '
        Me.lbl店舗名称.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗名称.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗名称.Location = New System.Drawing.Point(222, 98)
        Me.lbl店舗名称.Name = "lbl店舗名称"
        Me.lbl店舗名称.Size = New System.Drawing.Size(199, 20)
        Me.lbl店舗名称.TabIndex = 97
        Me.lbl店舗名称.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtﾐｯｸｽﾏｯﾁ名
        '
        Me.txtﾐｯｸｽﾏｯﾁ名.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtﾐｯｸｽﾏｯﾁ名.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtﾐｯｸｽﾏｯﾁ名.Location = New System.Drawing.Point(222, 126)
        Me.txtﾐｯｸｽﾏｯﾁ名.MaxLength = 20
        Me.txtﾐｯｸｽﾏｯﾁ名.Name = "txtﾐｯｸｽﾏｯﾁ名"
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.SINGLECHAR
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsDecimal = 0
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsDefault = ""
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsErrValue = False
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsExitCheck = True
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsFormat = ""
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsMaxByte = 20
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsMaxValue = CType(9999, Long)
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsMinValue = CType(1, Long)
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.PASSWORD
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsMsg = ""
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsNextFocus = True
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsOnlyChar = ""
        Me.txtﾐｯｸｽﾏｯﾁ名.NnsSelAll = True
        Me.txtﾐｯｸｽﾏｯﾁ名.Nnsﾏｲﾅｽ = False
        Me.txtﾐｯｸｽﾏｯﾁ名.Size = New System.Drawing.Size(184, 20)
        Me.txtﾐｯｸｽﾏｯﾁ名.TabIndex = 4
        Me.txtﾐｯｸｽﾏｯﾁ名.Tag = "4"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(818, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 20)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "金額"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(260, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 20)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblミックスマッチコメント
        '
        Me.lblミックスマッチコメント.BackColor = System.Drawing.Color.Transparent
        Me.lblミックスマッチコメント.ForeColor = System.Drawing.Color.Gray
        Me.lblミックスマッチコメント.Location = New System.Drawing.Point(405, 126)
        Me.lblミックスマッチコメント.Name = "lblミックスマッチコメント"
        Me.lblミックスマッチコメント.Size = New System.Drawing.Size(179, 20)
        Me.lblミックスマッチコメント.TabIndex = 101
        Me.lblミックスマッチコメント.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mrsSYOHN
        '
        Me.mrsSYOHN.Location = New System.Drawing.Point(18, 216)
        Me.mrsSYOHN.Name = "mrsSYOHN"
        Me.mrsSYOHN.Size = New System.Drawing.Size(983, 305)
        Me.mrsSYOHN.TabIndex = 102
        Me.mrsSYOHN.Template = Me.Template11
        Me.mrsSYOHN.Text = "GcMultiRow1"
        '
        'mFrmH1218MT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.mrsSYOHN)
        Me.Controls.Add(Me.lblミックスマッチコメント)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtﾐｯｸｽﾏｯﾁ名)
        Me.Controls.Add(Me.lbl店舗名称)
        Me.Controls.Add(Me.txt適用戻時間)
        Me.Controls.Add(Me.txt適用時間)
        Me.Controls.Add(Me.lbl適用戻時間)
        Me.Controls.Add(Me.lbl適用時間)
        Me.Controls.Add(Me.txt金額３)
        Me.Controls.Add(Me.txt数量３)
        Me.Controls.Add(Me.txt金額２)
        Me.Controls.Add(Me.txt数量２)
        Me.Controls.Add(Me.txt金額１)
        Me.Controls.Add(Me.txt数量１)
        Me.Controls.Add(Me.txt適用戻日)
        Me.Controls.Add(Me.txt適用日付)
        Me.Controls.Add(Me.lbl三段設定)
        Me.Controls.Add(Me.lbl二段設定)
        Me.Controls.Add(Me.lbl一段設定)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl適用戻日)
        Me.Controls.Add(Me.lbl適用日付)
        Me.Controls.Add(Me.lbl店舗コード)
        Me.Controls.Add(Me.txtTENPO)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.lblMemo1)
        Me.Controls.Add(Me.lblﾐｯｸｽﾏｯﾁ番号)
        Me.Controls.Add(Me.txtCD)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.Name = "mFrmH1218MT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "H1218MTミックスマッチメンテナンス"
        CType(Me.mrsSYOHN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
