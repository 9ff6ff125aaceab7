' Runs the maintenance screen for a mix-and-match master. When the form is first shown it wires
' focus handlers onto the input boxes, fills the header panel CntHP and the function-key panel
' CntFP, and reads the screen definitions and a tax-display setting. It then resets the screen and
' will not go on until a valid staff number is accepted. Keyboard function keys are passed to
' CntFP by number, and its cntFkey_Down event switches mode, resets the screen, or runs output,
' import and execution. Key enable flags live in Fkey and appear only after subFkey_Function
' copies them back and redraws.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.MultiRow

Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form
    '**************************************************
    '   ミックスマッチマスタ・メンテナンス処理
    '**************************************************

#Region "変数の設定"

    '処理モード定数

    '項目データ（テキストボックスコントロール＋メモデーター＋印字内容）
    '項目名テキストボックスコントロール

    'Function key 設定用

#End Region

    'イベントプロシージャ
    '---------------------------------------------------------------------
    Private Sub mFrmH1218NI_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim i As Integer

        ''項目名テキストボックスコントロールの作成
        cntTextBox(2) = Me.txtTENPO
        ' Slot numbers must stay in step with the mouse handler's Select Case, which assumes Tag 2
        ' is txtTENPO through Tag 14 is txt金額３.
        cntTextBox(3) = Me.txtCD
        cntTextBox(4) = Me.txtﾐｯｸｽﾏｯﾁ名
        cntTextBox(5) = Me.txt適用日付
        cntTextBox(6) = Me.txt適用時間
        cntTextBox(7) = Me.txt適用戻日
        cntTextBox(8) = Me.txt適用戻時間
        cntTextBox(9) = Me.txt数量１
        cntTextBox(10) = Me.txt金額１
        cntTextBox(11) = Me.txt数量２
        cntTextBox(12) = Me.txt金額２
        cntTextBox(13) = Me.txt数量３
        cntTextBox(14) = Me.txt金額３

        ' Every slot from 2 to mintMax_項目 must have a box assigned above, since each one gets
        ' handlers attached here, once, when the form is shown.
        For i = 2 To Me.mintMax_項目
            AddHandler cntTextBox(i).Leave, AddressOf subTextBox_Leave
            AddHandler cntTextBox(i).Enter, AddressOf subTextBox_Enter
            AddHandler cntTextBox(i).GotFocus, AddressOf subTextBox_GotFocus
        Next i

        ' Both panels are initialised before their name and key arrays are filled below.
        Call CntHP.mcntHP_Init()
        Call CntFP.mcntFP_Init()

        '初期
        CntHP.mcntHP_NAME(0) = " ﾐｯｸｽﾏｯﾁﾏｽﾀｰ ﾒﾝﾃﾅﾝｽ "
        ' Header slots 0 to 2 hold title, program id and version, and 3 to 8 hold label/value
        ' pairs for store, terminal and staff. Slot 9 later receives the staff name or the error
        ' text.
        CntHP.mcntHP_NAME(1) = gstrPGMID
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = CStr(gintIni店舗)
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = CStr(gintIni端末)
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = CStr(glngIni担当者)

        Call CntHP.mcntHP_Disp()

        ' Each block below sets a key's enable flag, label, caption, background and foreground
        ' colour. The starting flags are overwritten when sub画面初期化 runs later in this handler.
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = False
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red

        CntFP.mcntFPintF_FUNC(Fフリー) = True
        CntFP.mcntFPstrL_NAME(Fフリー) = "F5"
        CntFP.mcntFPstrB_NAME(Fフリー) = "フリー"
        CntFP.mcntFPcolBColor(Fフリー) = gcolBフリー
        CntFP.mcntFPcolFColor(Fフリー) = gcolFフリー


        CntFP.mcntFPintF_FUNC(F新規) = True
        CntFP.mcntFPstrL_NAME(F新規) = "F6"
        CntFP.mcntFPstrB_NAME(F新規) = "新規"
        CntFP.mcntFPcolBColor(F新規) = gcolB新規
        CntFP.mcntFPcolFColor(F新規) = gcolF新規

        CntFP.mcntFPintF_FUNC(F変更) = True
        CntFP.mcntFPstrL_NAME(F変更) = "F7"
        CntFP.mcntFPstrB_NAME(F変更) = "変更"
        CntFP.mcntFPcolBColor(F変更) = gcolB変更
        CntFP.mcntFPcolFColor(F変更) = gcolF変更

        CntFP.mcntFPintF_FUNC(F削除) = True
        CntFP.mcntFPstrL_NAME(F削除) = "F8"
        CntFP.mcntFPstrB_NAME(F削除) = "削除"
        CntFP.mcntFPcolBColor(F削除) = gcolB削除
        CntFP.mcntFPcolFColor(F削除) = gcolF削除

        CntFP.mcntFPintF_FUNC(F出力) = True
        CntFP.mcntFPstrL_NAME(F出力) = "F9"
        CntFP.mcntFPstrB_NAME(F出力) = "出力"
        CntFP.mcntFPcolBColor(F出力) = gcolB印字
        CntFP.mcntFPcolFColor(F出力) = gcolF印字

        CntFP.mcntFPintF_FUNC(F商品選択) = True
        CntFP.mcntFPstrL_NAME(F商品選択) = "F10"
        CntFP.mcntFPstrB_NAME(F商品選択) = "商品選択"
        CntFP.mcntFPcolBColor(F商品選択) = Color.LightGray
        CntFP.mcntFPcolFColor(F商品選択) = Color.Black

        CntFP.mcntFPintF_FUNC(F検索) = False
        CntFP.mcntFPstrL_NAME(F検索) = "F11"
        CntFP.mcntFPstrB_NAME(F検索) = "検索"
        CntFP.mcntFPcolBColor(F検索) = Color.LightGray
        CntFP.mcntFPcolFColor(F検索) = Color.Black

        CntFP.mcntFPintF_FUNC(F実行) = False
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        ' F担当, F設定 and F商品取込 reuse the F1, F5 and F10 labels. KeyDown shows layer 2 while Shift is
        ' held, and KeyUp returns to layer 1.
        CntFP.mcntFPintF_FUNC(F担当) = True
        CntFP.mcntFPstrL_NAME(F担当) = "F1 "
        CntFP.mcntFPstrB_NAME(F担当) = "担当者"
        CntFP.mcntFPcolBColor(F担当) = Color.LightGray
        CntFP.mcntFPcolFColor(F担当) = Color.Black

        CntFP.mcntFPintF_FUNC(F設定) = True
        CntFP.mcntFPstrL_NAME(F設定) = "F5 "
        CntFP.mcntFPstrB_NAME(F設定) = "設定"
        CntFP.mcntFPcolBColor(F設定) = Color.LightGray
        CntFP.mcntFPcolFColor(F設定) = Color.Black

        CntFP.mcntFPintF_FUNC(F商品取込) = True
        CntFP.mcntFPstrL_NAME(F商品取込) = "F10"
        CntFP.mcntFPstrB_NAME(F商品取込) = "商品取込"
        CntFP.mcntFPcolBColor(F商品取込) = gcolB印字
        CntFP.mcntFPcolFColor(F商品取込) = gcolF印字


        ' Fkey keeps the enable flags for the whole form; subFkey_Function writes it back to the
        ' panel before each redraw.
        Fkey = CntFP.mcntFPintF_FUNC

        CntFP.cntsubFP_Disp(1)

        ' In the grid, Enter moves to the next cell, the height is fixed at 350, and users cannot
        ' add rows.
        With Me.mrsSYOHN
            .ScrollBars = ScrollBars.Vertical
            .ShortcutKeyManager.Register(SelectionActions.MoveToNextCell, Keys.Enter)
            .AutoSize = False
            .Height = 350
            .EditMode = EditMode.EditOnKeystrokeOrShortcutKey
            .AllowUserToAddRows = False
        End With

        ' mconCONTROL must be set before the first sub処理区分画面設定 call, which ends by focusing it.
        mconCONTROL = Me.txtTENPO

        mint処理区分 = フリー

        Call sub処理区分画面設定()
        '画面項目定義XML読込み******************************************************************
        Call subXml_画面定義_Read()
        '画面項目定義XML読込み******************************************************************

        '品名検索
        gintZeiHyoji = 0
        ' Slot 15's two memos give the main and sub codes for the gobjSname lookup. VB compares a
        ' string with Nothing as if it were empty, so a blank memo also skips the lookup. Example:
        ' memos " 12 " and "345" give main 12 and sub 345 after Trim. If either memo is missing or
        ' not numeric, or the lookup returns False, gintZeiHyoji stays 0.
        If (mudt項目Data(15).mstrMemo1 <> Nothing And mudt項目Data(15).mstrMemo2 <> Nothing) Then
            If (IsNumeric(Trim$(mudt項目Data(15).mstrMemo1)) And IsNumeric(Trim$(mudt項目Data(15).mstrMemo2))) Then
                Dim intMain As Integer
                Dim lngSub As Long

                intMain = CInt(Trim$(mudt項目Data(15).mstrMemo1))
                lngSub = CLng(Trim$(mudt項目Data(15).mstrMemo2))
                With gobjSname
                    .mudtSNAME(0).mintKAISYA = gintIni会社
                    .mudtSNAME(0).mintMAIN = intMain
                    .mudtSNAME(0).mlngSUB = lngSub
                    If Not .fncその他名_get() Then
                    Else
                        gintZeiHyoji = .mudtSNAME(0).mdecVALUE1
                    End If
                End With
            End If
        End If
        Call sub画面初期化()

        mblnChk_Cancel = False

        '担当者の記録
        Call subTANTO_Get(False)
        ' The loop repeats until header slot 8 holds a positive number. subTANTO_OK writes that
        ' slot on success. Passing False means no password prompt.
        CntHP.mcntHP_NAME(8) = CStr(glngIni担当者)
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            Call subTANTO_Get(False)
        Loop
        CntHP.mcntHP_Disp()

        '--------------------------------
        mrsSYOHN.HideSelection = True
    End Sub

    ''' <summary>
    ''' Pushes the Fkey flags to the panel and redraws layer 1. Any change to Fkey shows only after
    ''' this call.
    ''' </summary>
    Private Sub subFkey_Function()
        CntFP.mcntFPintF_FUNC = Fkey
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub subTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intIndex As Integer

        ' Tag is converted to Integer under Option Strict Off and indexes mudt項目Data. The box's
        ' first memo is shown while it has focus, and Leave clears it.
        intIndex = CType(sender, TextBox).Tag
        lblMemo1.Text = mudt項目Data(intIndex).mstrMemo1
    End Sub
    Private Sub subTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Records the focused box so that later steps can return focus to it.
        mconCONTROL = ActiveControl
    End Sub
    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        lblMemo1.Text = ""
    End Sub

    ''' <summary>
    ''' Clears every field and the grid, resets key flags, applies the default mode from the ini,
    ''' then runs the store check. Only txtCD, and txtTENPO where the store check allows it, are
    ''' left editable.
    ''' </summary>
    Private Sub sub画面初期化()

        '項目の初期化
        txtTENPO.Text = ""        'A
        lbl店舗名称.Text = ""        '8
        txtCD.Text = ""        'B
        txtﾐｯｸｽﾏｯﾁ名.Text = ""        'C
        lblミックスマッチコメント.Text = ""
        txt適用日付.Text = ""        'D
        txt適用時間.Text = ""        'E
        txt適用戻日.Text = ""        'F
        txt適用戻時間.Text = ""        'G
        txt数量１.Text = ""        'H
        txt金額１.Text = ""        'I
        txt数量２.Text = ""        'J
        txt金額２.Text = ""        'K
        txt数量３.Text = ""        'L
        txt金額３.Text = ""        'M

        ' The selection is cleared before RowCount drops to zero.
        If Me.mrsSYOHN.RowCount > 0 Then
            Me.mrsSYOHN.ClearSelection()
            Me.mrsSYOHN.RowCount = 0
        End If
        '初期にセットする
        Fkey(F終了) = True
        Fkey(F中止) = True
        Fkey(Fフリー) = True
        Fkey(F新規) = True
        Fkey(F変更) = True
        Fkey(F削除) = True
        Fkey(F出力) = True
        Fkey(F商品選択) = False
        Fkey(F検索) = True
        Fkey(F実行) = False
        Fkey(F担当) = True
        Fkey(F設定) = True
        Fkey(F商品取込) = False

        Call subFkey_Function()

        mblnChk_Cancel = False

        ' An ini mode below 3 replaces the current mode and repaints; for example, 1 sets mint処理区分
        ' to 1. A value of 3 or more keeps the mode and colours as they are.
        If gintIniメンテMode < 3 Then
            mint処理区分 = gintIniメンテMode
            Call sub処理区分画面設定()
        End If

        lblミックスマッチコメント.Text = ""
        txtCD.Enabled = True

        mintCD = 0
        '店舗開始チェック**************************************
        Call sub処理店舗_Check()

        ' The fields from the mix-and-match name to the third amount stay disabled after a reset.
        txtﾐｯｸｽﾏｯﾁ名.Enabled = False  'C
        txt適用日付.Enabled = False  'D
        txt適用時間.Enabled = False  'E
        txt適用戻日.Enabled = False  'F
        txt適用戻時間.Enabled = False  'G
        txt数量１.Enabled = False     'H
        txt金額１.Enabled = False     'I
        txt数量２.Enabled = False     'J
        txt金額２.Enabled = False     'K
        txt数量３.Enabled = False     'L
        txt金額３.Enabled = False     'M

    End Sub

    ''' <summary>
    ''' There are three cases. Lock 1 forces store "0" and focuses the code without changing
    ''' txtTENPO.Enabled. Store 99999 lets the user type any store. Any other value fixes the ini
    ''' store, shows its name and locks the box.
    ''' </summary>
    Private Sub sub処理店舗_Check()

        If gintSyohnTenpoLock = 1 Then
            Me.txtTENPO.Text = "0"
            Me.txtCD.Focus()
        Else
            ''店舗コード*****************************************************
            If gintIni処理店舗 = 99999 Then
                Me.txtTENPO.Enabled = True
                Me.lbl店舗名称.Text = ""
                Me.txtTENPO.Focus()
            Else
                Me.txtTENPO.Text = CStr(gintIni処理店舗)
                mintTENPO = gintIni処理店舗

                ' mintTENPO is set before subTENPONM_Get, and the name is then read from
                ' gobjTenpo.mstrTENPO_Name.
                Call subTENPONM_Get()

                Me.lbl店舗名称.Text = ""
                Me.lbl店舗名称.Text = gobjTenpo.mstrTENPO_Name
                Me.txtTENPO.Enabled = False
                Me.txtCD.Focus()
            End If
        End If

    End Sub

    Private Sub mFrmH1218NI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ''ファンクションキー別
        If e.KeyCode = Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(2)
        ElseIf e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            ' Keys.F1 is 112, so subtracting 111 gives 1 for F1 up to 24 for F24.
            Call CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
            '''''ファンクションキー別''''''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf e.KeyCode = Keys.Home Then
            ' Home is ignored inside the grid's numeric editor. Elsewhere the focused control's
            ' Tag selects the item, and subHome_Key_Down runs only when that item's mintHome is
            ' positive.
            If TypeOf Me.ActiveControl Is NumericUpDownEditingControl = False Then
                Dim intIndex As Integer
                intIndex = Me.ActiveControl.Tag
                If mudt項目Data(intIndex).mintHome > 0 Then
                    Call subHome_Key_Down(intIndex)
                End If
            End If
        ElseIf e.KeyCode = Keys.PageUp Then

            ' PageUp goes to txtCD, or to the control after it when txtCD is disabled.
            If Me.txtCD.Enabled = True Then
                Me.txtCD.Focus()
            Else
                Me.SelectNextControl(txtCD, True, True, True, True)
            End If

        ElseIf e.KeyCode = Keys.PageDown Then
            ' The integer arguments convert to Boolean, and 0 makes forward False. So PageDown
            ' moves to the control before txtCD in tab order.
            Me.SelectNextControl(Me.txtCD, 0, 1, 1, 1)

        End If
    End Sub

    Private Sub mFrmH1218NI_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If (e.KeyCode = System.Windows.Forms.Keys.ShiftKey) Then
            Call CntFP.cntsubFP_Disp(1)
        End If
    End Sub

    ''' <summary>
    ''' When e is False, all flags are cleared and NnsExitCheck is turned back on for every box.
    ''' When e is True for 終了, 中止 or 担当, only the focused box has NnsExitCheck turned off.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(e As Boolean, intI As Integer) Handles CntFP.cntFkey_Mouse
        Dim intIndex As Integer
        If e = False Then
            mblnChk_Cancel = False
            mblnFButton_On = False
            Me.txtTENPO.NnsExitCheck = True
            Me.txtCD.NnsExitCheck = True
            Me.txtﾐｯｸｽﾏｯﾁ名.NnsExitCheck = True
            Me.txt適用日付.NnsExitCheck = True
            Me.txt適用時間.NnsExitCheck = True
            Me.txt適用戻日.NnsExitCheck = True
            Me.txt適用戻時間.NnsExitCheck = True
            Me.txt数量１.NnsExitCheck = True
            Me.txt金額１.NnsExitCheck = True
            Me.txt数量２.NnsExitCheck = True
            Me.txt金額２.NnsExitCheck = True
            Me.txt数量３.NnsExitCheck = True
            Me.txt金額３.NnsExitCheck = True
        Else
            If intI = F終了 Or intI = F中止 Or intI = F担当 Then
                intIndex = Me.ActiveControl.Tag
                Select Case intIndex
                    Case Is = 2 : Me.txtTENPO.NnsExitCheck = False
                    Case Is = 3 : Me.txtCD.NnsExitCheck = False
                    Case Is = 4 : Me.txtﾐｯｸｽﾏｯﾁ名.NnsExitCheck = False
                    Case Is = 5 : Me.txt適用日付.NnsExitCheck = False
                    Case Is = 6 : Me.txt適用時間.NnsExitCheck = False
                    Case Is = 7 : Me.txt適用戻日.NnsExitCheck = False
                    Case Is = 8 : Me.txt適用戻時間.NnsExitCheck = False
                    Case Is = 9 : Me.txt数量１.NnsExitCheck = False
                    Case Is = 10 : Me.txt金額１.NnsExitCheck = False
                    Case Is = 11 : Me.txt数量２.NnsExitCheck = False
                    Case Is = 12 : Me.txt金額２.NnsExitCheck = False
                    Case Is = 13 : Me.txt数量３.NnsExitCheck = False
                    Case Is = 14 : Me.txt金額３.NnsExitCheck = False
                End Select
                ' mblnChk_Cancel set True makes the next subTANTO_Get skip its lookup.
                If mblnERR_On = True And mblnFButton_On = False Then
                    mblnChk_Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub CntFP_cntFkey_Down(e As Integer) Handles CntFP.cntFkey_Down
        If e = F終了 Then
            Call Me.Close()
        ElseIf e = F中止 Then
            Call sub画面初期化()
        ElseIf e = Fフリー Then
            mint処理区分 = フリー
            Call sub処理区分画面設定()
        ElseIf e = F新規 Then
            mint処理区分 = 新規
            Call sub処理区分画面設定()
        ElseIf e = F変更 Then
            mint処理区分 = 変更
            Call sub処理区分画面設定()
        ElseIf e = F削除 Then
            mint処理区分 = 削除
            Call sub処理区分画面設定()
        ElseIf e = F出力 Then
            Call subOUT()

        ElseIf e = F商品選択 Then
            Call sub商品選択処理()
            mconCONTROL.Focus()

        ElseIf e = F検索 Then
            ' Index 3 is txtCD's slot.
            Call subHome_Key_Down(3)

        ElseIf e = F実行 Then
            ' If an error value is flagged, focus moves on from CntFP instead of executing. Store
            ' 99999 runs the multi-store version.
            gblnIni実行chk = True
            If NnsTextBox.NnsTextBox.NnsErrValueSh Then
                Me.SelectNextControl(Me.CntFP, True, True, True, True)
            Else
                If gintIni処理店舗 = 99999 Then
                    Call sub実行処理_MultiMain()
                Else
                    Call sub実行処理()
                End If
            End If
        ElseIf e = F担当 Then
            ' The cancel flag is set before the Home handler for slot 0 runs.
            mblnChk_Cancel = True
            Call subHome_Key_Down(0)
        ElseIf e = F設定 Then
            With New FrmH1218NI_設定
                .ShowDialog()
            End With
            ' The key panel is redrawn after the settings dialog closes.
            Call CntFP.cntsubFP_Disp(1)
        ElseIf e = F商品取込 Then
            Dim items As List(Of ErrorInfo)
            ' Any errors returned by the import are sorted by key, shown in a modal list, and the
            ' dialog is then disposed.
            items = 商品取込処理()
            If Not items Is Nothing AndAlso items.Count > 0 Then
                Dim errlist As List(Of ErrorInfo) = items.OrderBy(Function(n) n.key).ToList()
                Dim dlg As New ErrorListDialog(errlist)
                dlg.ShowDialog(Me)
                dlg.Dispose()

            End If
            Call CntFP.cntsubFP_Disp(1)
            mconCONTROL.Focus()
        End If
        e = 0
    End Sub

    ''' <summary>
    ''' mblnERR_On is set first and cleared only by subTANTO_OK. When the cancel flag is set the
    ''' lookup is skipped. With blnCheck True, a staff member whose mintPassWord is nonzero must
    ''' match the password dialog. On every path the header is redrawn and the cancel flag is
    ''' cleared.
    ''' </summary>
    Private Sub subTANTO_Get(blnCheck As Boolean)
        Dim blnRet As Boolean
        Dim RTN As Long

        mblnERR_On = True

        If mblnChk_Cancel = False Then
            ' The number to check is read back from header slot 8.
            RTN = CLng(CntHP.mcntHP_NAME(8))

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = RTN
            blnRet = gobjTanto.fncTANTO_Check()
            If blnRet = True Then
                '" 担当者の存在チェック " 
                If blnCheck = False Then
                    Call subTANTO_OK(RTN)
                Else
                    If gobjTanto.mintPassWord = 0 Then
                        Call subTANTO_OK(RTN)
                    Else
                        Call gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            Call subTANTO_OK(RTN)
                        Else
                            MsgBox("パスワードが違います。担当者入力できません")
                            mblnERR_On = True
                            Call subHome_Key_Down(0)
                        End If
                    End If
                End If
            Else
                ' An unknown number puts the error text in slot 9 and reopens staff input through
                ' slot 0.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                Call subHome_Key_Down(0)
            End If
        End If

        Call CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub


    ''' <summary>
    ''' Pads the number to six digits, so 42 shows as "000042". It stores the staff number and level
    ''' globally, clears the error flag, moves focus, then refreshes the screen items.
    ''' </summary>
    Private Sub subTANTO_OK(lngTANTO As Long)
        '" OK処理 "
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "000000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel

        mblnERR_On = False
        If Me.txtCD.Enabled = True Then
            Me.txtCD.Focus()
        Else
            Me.SelectNextControl(Me.txtCD, True, True, True, True)
        End If

        Call sub画面項目セット処理()

    End Sub


    Private Sub subOUT()
        Dim obj As New frmMIXMT_Out.mFrmMIXMT_OUT
        Dim i As Integer
        With obj
            .mintInMode = 1
            ' Mode 1 and master 18 are passed to the output dialog, with options 1 to 50 all
            ' enabled.
            .mintInMaster = 18
            .mintInKaisya = gintIni会社

            ' The next staff check is skipped after output.
            mblnChk_Cancel = True

            For i = 1 To 50
                .mblnIn有効(i) = True
            Next

            ' When a store is entered, the output range becomes that single store and both range
            ' boxes are locked.
            If Not String.IsNullOrEmpty(Me.txtTENPO.Text) Then
                .mlngInCond1_From = Me.txtTENPO.Text
                .mlngInCond1_To = Me.txtTENPO.Text
                .txtinPnl1_F.ReadOnly = True
                .txtinPnl1_T.ReadOnly = True
            End If

            .ShowDialog()
            ' The With block keeps its own reference, so the mintInMode reset below still reaches
            ' the dialog after obj is cleared.
            obj = Nothing

            .mintInMode = 0
        End With
    End Sub

    ''' <summary>
    ''' For each mode this sets the background, label colour and text. 変更 and 削除 also call subモード変更.
    ''' An unmatched mode leaves the colours unchanged. mconCONTROL gets focus at the end on every
    ''' path.
    ''' </summary>
    Private Sub sub処理区分画面設定()

        Select Case mint処理区分
            Case フリー
                Me.BackColor = gcolBフリー
                Me.lbl処理区分.ForeColor = gcolFフリー
                Me.lbl処理区分.Text = gstrフリー処理
            Case 新規
                Me.BackColor = gcolB新規
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF新規
                Me.lbl処理区分.Text = gstr新規処理

            Case 変更
                Me.BackColor = gcolB変更
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF変更
                Me.lbl処理区分.Text = gstr変更処理
                Call subモード変更()
            Case 削除
                Me.BackColor = gcolB削除
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF削除
                Me.lbl処理区分.Text = gstr削除処理
                Call subモード変更()

            Case 出力
                Me.BackColor = gcolB印字
                Me.lbl処理区分.Text = gstr印字処理
                Me.lbl処理区分.ForeColor = gcolF印字
                Me.lbl処理区分.Text = gstr印字処理

        End Select

        Me.mconCONTROL.Focus()
    End Sub


End Class
