Imports Oracle.DataAccess.Client

Namespace frmMIXMT_Out

    ''' <summary>
    ''' ミックスマッチ一覧画面（mintInMaster 18）。会社 mintInKaisya、店舗 txtInPnl1_F～txtInPnl1_T の一覧。
    ''' 検索（F11・範囲で Enter）で読み直す。mintInMode 0 + mbln選択：設定（F12・Enter・ダブルクリック）で
    ''' mblnOutFlag = True、mlngOutTENPO、mlngOutCD。mintInMode 1：出力（F9）で一覧の mblnIn有効 の項目を
    ''' Shift_JIS の CSV ファイルへ。接続は主画面と同じ手順で自分で開き、閉じるときに閉じる。
    ''' </summary>
    Public Class mFrmMIXMT_OUT
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Company code bound to :KAISYA when the list is read.
        ''' </summary>
        Public mintInKaisya As Integer
        Public mintInMaster As Integer
        ''' <summary>
        ''' When 1, the title becomes the output title and the F9 output button is shown. Otherwise
        ''' the title is the search title, and the F12 select button is shown only if mbln選択 is also
        ''' True.
        ''' </summary>
        Public mintInMode As Integer
        Public mbln選択 As Boolean
        ' 画面の項目番号（2 店舗 … 14 金額３）ごとの表示・出力の有無
        Public mblnIn有効(50) As Boolean
        ''' <summary>
        ''' Both bounds are put into the range boxes with format "0" on Load, so by default the list
        ''' covers shops 0 through 99999.
        ''' </summary>
        Public mlngInCond1_From As Long = 0
        Public mlngInCond1_To As Long = 99999

        ''' <summary>
        ''' Results for the caller to read after ShowDialog returns. The flag is set to False on
        ''' Load and on Exit, and to True only in cmdSelect_Click once a current row exists.
        ''' </summary>
        Public mblnOutFlag As Boolean
        Public mlngOutTENPO As Long
        Public mlngOutCD As Long

        Public WithEvents txtInPnl1_F As TextBox
        Public WithEvents txtInPnl1_T As TextBox
        Friend WithEvents lblTITLE As Label
        Friend WithEvents lblPnl1 As Label
        Friend WithEvents lblPnl1_Kara As Label
        Friend WithEvents dgvBody As DataGridView
        Friend WithEvents pnlFoot As Panel
        Friend WithEvents lbl01 As Label
        Friend WithEvents cmdExit As Button
        Friend WithEvents lblOut As Label
        Friend WithEvents cmdOut As Button
        Friend WithEvents lblSearch As Label
        Friend WithEvents cmdSearch As Button
        Friend WithEvents lblSelect As Label
        Friend WithEvents cmdSelect As Button

        ' 画面の項目番号 2～14 の順の列（名前、見出し、幅、書式）
        Private ReadOnly mstr項目() As String = {"TENPO", "CD", "NM", "STRDATE", "STRTIME", "ENDDATE", "ENDTIME", "KOSU1", "KIN1", "KOSU2", "KIN2", "KOSU3", "KIN3"}
        ''' <summary>
        ''' Headings, widths and formats are index-aligned with mstr項目. Index i is column i of
        ''' dgvBody and item number i+2 in mblnIn有効.
        ''' </summary>
        Private ReadOnly mstr見出し() As String = {"店舗", "番号", "名称", "開始日", "開始時間", "終了日", "終了時間", "数量１", "金額１", "数量２", "金額２", "数量３", "金額３"}
        Private ReadOnly mint幅() As Integer = {50, 50, 190, 110, 80, 110, 80, 56, 64, 56, 64, 56, 64}
        ''' <summary>
        ''' Numeric values are formatted with these patterns: a STRDATE of 12345678 shows as
        ''' 1234/56/78, and a STRTIME of 93000 shows as 09:30:00.
        ''' </summary>
        Private ReadOnly mstr書式() As String = {"0", "0", "", "0000/00/00", "00:00:00", "0000/00/00", "00:00:00", "#,##0", "#,##0", "#,##0", "#,##0", "#,##0", "#,##0"}

        ''' <summary>
        ''' Created and opened in Load, and its connection is closed in FormClosed. Every query on
        ''' this form runs on mcnnMate.
        ''' </summary>
        Private mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New()
            InitializeComponent()
        End Sub

        ' 閉じた後、呼出し元で入力中だった項目にフォーカスを戻してから返る（Windows と同じ順。呼出し元はそこから次の項目へ移って確認する）
        Public Shadows Function ShowDialog() As DialogResult
            ' Application.OpenForms lists forms in the order they were opened, so this takes the
            ' most recently opened visible form other than this dialog.
            Dim frmCaller = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot Me)
            ' Its focused control is captured before the modal dialog moves focus away.
            Dim ctlCaller As Control = If(frmCaller Is Nothing, Nothing, frmCaller.ActiveControl)
            ' Blocks until the dialog closes.
            ShowDialog = MyBase.ShowDialog()
            If ctlCaller IsNot Nothing Then ctlCaller.Focus()
        End Function

        Private Sub InitializeComponent()
            Me.lblTITLE = New Label()
            Me.lblPnl1 = New Label()
            Me.txtInPnl1_F = New TextBox()
            Me.lblPnl1_Kara = New Label()
            Me.txtInPnl1_T = New TextBox()
            Me.dgvBody = New DataGridView()
            Me.pnlFoot = New Panel()
            Me.lbl01 = New Label()
            Me.cmdExit = New Button()
            Me.lblOut = New Label()
            Me.cmdOut = New Button()
            Me.lblSearch = New Label()
            Me.cmdSearch = New Button()
            Me.lblSelect = New Label()
            Me.cmdSelect = New Button()
            Me.pnlFoot.SuspendLayout()
            CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'lblTITLE
            '
            With Me.lblTITLE
                .BackColor = Color.Blue
                .Font = New Font("ＭＳ Ｐゴシック", 15.75!, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(128, Byte))
                .ForeColor = Color.Yellow
                .Location = New Point(8, 4)
                .Name = "lblTITLE"
                .Size = New Size(1033, 28)
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            '
            '店舗の範囲
            '
            With Me.lblPnl1
                .Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .Location = New Point(8, 42)
                .Name = "lblPnl1"
                .Size = New Size(60, 22)
                .Text = "店舗"
                .TextAlign = ContentAlignment.MiddleLeft
            End With
            subRange(Me.txtInPnl1_F, "txtInPnl1_F", 72, 0)
            With Me.lblPnl1_Kara
                .Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .Location = New Point(146, 42)
                .Name = "lblPnl1_Kara"
                .Size = New Size(24, 22)
                .Text = "～"
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            subRange(Me.txtInPnl1_T, "txtInPnl1_T", 174, 1)
            '
            'dgvBody（読込みのみ、列は項目番号 2～14 の順）
            '
            With Me.dgvBody
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(128, 128, 255)
                .ColumnHeadersDefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .ColumnHeadersDefaultCellStyle.ForeColor = SystemColors.HighlightText
                .ColumnHeadersHeight = 26
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .EnableHeadersVisualStyles = False
                .Location = New Point(8, 72)
                .MultiSelect = False
                .Name = "dgvBody"
                .ReadOnly = True
                .RowHeadersVisible = False
                .RowTemplate.Height = 27
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Size = New Size(1033, 332)
                .TabIndex = 2
                For i = 0 To mstr項目.Length - 1
                    Dim col As New DataGridViewTextBoxColumn
                    col.Name = mstr項目(i)
                    col.HeaderText = mstr見出し(i)
                    col.Width = mint幅(i)
                    col.DefaultCellStyle.Format = mstr書式(i)
                    If mstr項目(i) <> "NM" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Add(col)
                Next
            End With
            '
            'pnlFoot
            '
            With Me.pnlFoot
                .BackColor = Color.FromArgb(192, 192, 255)
                .BorderStyle = BorderStyle.Fixed3D
                .Controls.AddRange(New Control() {Me.cmdExit, Me.lbl01, Me.cmdOut, Me.lblOut, Me.cmdSearch, Me.lblSearch, Me.cmdSelect, Me.lblSelect})
                .Location = New Point(7, 404)
                .Name = "pnlFoot"
                .Size = New Size(1033, 60)
            End With
            cls共通.subFkey(Me.lbl01, "lbl01", "F1", Me.cmdExit, "cmdExit", "戻る", 4, Color.LightCoral, Color.Black)
            cls共通.subFkey(Me.lblOut, "lblOut", "F9", Me.cmdOut, "cmdOut", "出力", 690, Color.LightCyan, Color.SeaGreen)
            cls共通.subFkey(Me.lblSearch, "lblSearch", "F11", Me.cmdSearch, "cmdSearch", "検索", 860, Color.LightCyan, Color.SeaGreen)
            cls共通.subFkey(Me.lblSelect, "lblSelect", "F12", Me.cmdSelect, "cmdSelect", "設定", 944, Color.WhiteSmoke, Color.DarkGreen)
            '
            'mFrmMIXMT_OUT
            '
            Me.AutoScaleDimensions = New SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.ClientSize = New Size(1048, 470)
            Me.ControlBox = False
            Me.Controls.AddRange(New Control() {Me.lblPnl1, Me.txtInPnl1_F, Me.lblPnl1_Kara, Me.txtInPnl1_T, Me.dgvBody, Me.pnlFoot, Me.lblTITLE})
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            Me.Name = "mFrmMIXMT_OUT"
            Me.SizeGripStyle = SizeGripStyle.Hide
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.pnlFoot.ResumeLayout(False)
            CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        ''' <summary>
        ''' Shared layout for the From and To range boxes. Five digits allows at most 99999, the
        ''' default upper bound. The TabIndex values 0 and 1 put both boxes ahead of the grid, which
        ''' has TabIndex 2.
        ''' </summary>
        Private Sub subRange(ByVal txt As TextBox, ByVal strName As String, ByVal intLeft As Integer, ByVal intTab As Integer)
            With txt
                .Font = New Font("ＭＳ ゴシック", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .ImeMode = ImeMode.Disable
                .Location = New Point(intLeft, 42)
                .MaxLength = 5
                .Name = strName
                .Size = New Size(70, 22)
                .TabIndex = intTab
                .TextAlign = HorizontalAlignment.Right
            End With
        End Sub

        Private Sub mFrmMIXMT_OUT_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' 主画面と同じ手順で、プログラムのフォルダーの端末設定を読み DB を開く
            ' （フォルダーは Application.StartupPath と同じ。テストの実行環境でもテストのフォルダーになる方で取る）
            mobjCommDB = New clsCommDB.mclsCommDB
            ' The trailing separator is trimmed so the path has the same form as
            ' Application.StartupPath.
            mobjCommDB.mstrPATH = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
            ' OrElse means the database is opened only if pfc共通開始 succeeds. On either failure,
            ' Exit Sub keeps the rest of Load from running without a connection.
            If mobjCommDB.pfc共通開始() = False OrElse mobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。")
                Call Me.Close()
                Exit Sub
            End If

            ' Clears any result left from an earlier display.
            mblnOutFlag = False
            If mintInMode = 1 Then
                Me.lblTITLE.Text = "ミックスマッチ出力"
            Else
                Me.lblTITLE.Text = "ミックスマッチ検索"
            End If
            Me.Text = Me.lblTITLE.Text
            ' These Visible flags also gate the F9, F12, Enter and double-click handling, so a
            ' hidden button cannot be triggered by a key.
            Me.cmdOut.Visible = (mintInMode = 1)
            Me.lblOut.Visible = Me.cmdOut.Visible
            Me.cmdSelect.Visible = (mintInMode = 0 And mbln選択)
            Me.lblSelect.Visible = Me.cmdSelect.Visible
            For i = 0 To mstr項目.Length - 1
                ' Column i shows item number i+2. For example, column 0 (TENPO) uses mblnIn有効(2).
                dgvBody.Columns(i).Visible = mblnIn有効(i + 2)
            Next
            ' Both boxes must be filled before subLIST_Get, because it reads its bounds from them.
            txtInPnl1_F.Text = Format(mlngInCond1_From, "0")
            txtInPnl1_T.Text = Format(mlngInCond1_To, "0")
            Call subLIST_Get()
            ' Focus starts on the grid so that Enter selects the current row at once.
            Me.ActiveControl = dgvBody
        End Sub

        Private Sub mFrmMIXMT_OUT_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
            ' mobjCommDB is Nothing only if Load never ran.
            If mobjCommDB IsNot Nothing Then mobjCommDB.mcnnMate.Close()
        End Sub

        ' 店舗の範囲のミックスマッチを読み直す
        Private Sub subLIST_Get()
            Dim dtb As New DataTable
            ' The column list is built from mstr項目, so the DataTable columns come back in
            ' grid-column order and each ItemArray can be added to the grid positionally. BETWEEN
            ' is inclusive, and a From greater than To returns no rows.
            Using cmd As New OracleCommand("SELECT " & String.Join(", ", mstr項目) & " FROM M_MIXMT WHERE KAISYA = :KAISYA AND TENPO BETWEEN :TENPO_F AND :TENPO_T ORDER BY TENPO, CD", mobjCommDB.mcnnMate)
                ' Parameters are added in placeholder order, because ODP.NET binds by position
                ' unless BindByName is set.
                cmd.Parameters.Add("KAISYA", mintInKaisya)
                ' Val reads leading digits and stops at the first other character: "12a" gives 12
                ' and "abc" gives 0.
                cmd.Parameters.Add("TENPO_F", CLng(Val(txtInPnl1_F.Text)))
                cmd.Parameters.Add("TENPO_T", CLng(Val(txtInPnl1_T.Text)))
                Call New OracleDataAdapter(cmd).Fill(dtb)
            End Using
            With dgvBody
                ' Clearing first means each search replaces the list instead of appending to it.
                .Rows.Clear()
                For Each dr As DataRow In dtb.Rows
                    .Rows.Add(dr.ItemArray)
                Next
                ' Makes the first row current so that Enter, F12 and Select have a row to work on.
                If .RowCount > 0 Then .CurrentCell = .Rows(0).Cells("CD")
            End With
        End Sub

        ''' <summary>
        ''' Keys are caught here before the focused control sees them. Returning True consumes the
        ''' key, which also stops Enter from moving the grid down a row. F9 and F12 are consumed
        ''' even when their buttons are hidden.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.F1, Keys.Escape
                    cmdExit.PerformClick()
                Case Keys.F9
                    If cmdOut.Visible = True Then cmdOut.PerformClick()
                Case Keys.F11
                    cmdSearch.PerformClick()
                Case Keys.F12
                    If cmdSelect.Visible = True Then cmdSelect.PerformClick()
                Case Keys.Enter
                    ' 範囲の欄では検索、一覧では設定
                    If Me.ActiveControl Is dgvBody Then
                        If cmdSelect.Visible = True Then cmdSelect.PerformClick()
                    Else
                        cmdSearch.PerformClick()
                    End If
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
            Return True
        End Function

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            mblnOutFlag = False
            Call Me.Close()
        End Sub

        Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click
            Call subLIST_Get()
        End Sub

        Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
            ' With an empty list there is no current row, and the dialog stays open.
            If dgvBody.CurrentRow Is Nothing Then Exit Sub
            ' Cells are read by column name, so the shop and code are returned even if their
            ' columns are hidden.
            mlngOutTENPO = CLng(dgvBody.CurrentRow.Cells("TENPO").Value)
            mlngOutCD = CLng(dgvBody.CurrentRow.Cells("CD").Value)
            mblnOutFlag = True
            Call Me.Close()
        End Sub

        Private Sub dgvBody_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvBody.CellDoubleClick
            ' RowIndex is -1 for a header double-click, which is ignored.
            If e.RowIndex >= 0 And cmdSelect.Visible = True Then cmdSelect.PerformClick()
        End Sub

        ' 一覧の表示中の項目を見出し 1 行＋1 件 1 行で CSV（Shift_JIS）へ
        Private Sub cmdOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOut.Click
            Dim dlg As New SaveFileDialog
            Dim lstCol As New List(Of DataGridViewColumn)
            ' The CSV takes the columns visible on screen, in collection order, which matches
            ' mstr項目.
            For Each col As DataGridViewColumn In dgvBody.Columns
                If col.Visible = True Then lstCol.Add(col)
            Next

            With dlg
                .Title = "CSV出力"
                .Filter = "CSVファイル (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                .FileName = "ミックスマッチ.csv"
                ' A setting of "1" reopens the last folder written to; any other value uses the
                ' fixed folder.
                If mobjCommDB.Xml初期設定.XmlCSV_WRITE_Last = "1" Then
                    .InitialDirectory = mobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
                Else
                    .InitialDirectory = mobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
                End If
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                ' False overwrites any existing file.
                Using sw As New IO.StreamWriter(.FileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                    sw.WriteLine(String.Join(",", lstCol.Select(Function(c) c.HeaderText)))
                    For Each row As DataGridViewRow In dgvBody.Rows
                        ' Each cell's raw Value is written, not its formatted display: a date
                        ' shown as 1234/56/78 is written as 12345678, and DBNull becomes an empty
                        ' field. An empty list writes only the heading line.
                        sw.WriteLine(String.Join(",", lstCol.Select(Function(c) Convert.ToString(row.Cells(c.Index).Value))))
                    Next
                End Using
                MsgBox("CSV出力が終了しました。" & vbCrLf & .FileName)
            End With
        End Sub

    End Class

End Namespace
