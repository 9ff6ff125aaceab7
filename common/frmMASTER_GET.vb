Imports Oracle.DataAccess.Client

Namespace frmMASTER_GET

    ''' <summary>
    ''' マスタ参照画面（3 店舗、10 商品、14 担当者）。会社 mintInKaisya の一覧から選ぶ。
    ''' 店舗は条件１の範囲の店舗、商品は条件１の範囲の店舗の商品。
    ''' 設定（F12・Enter・行のダブルクリック）で mblnOutFlag = True、mlngOutCD、mstrOutNM。戻る（F1・Esc）は False。
    ''' 同じ画面を何度も表示するので、表示のたびに結果を消して一覧を読み直す。
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' A modal lookup list of stores, products or staff for one company. The caller sets
        ''' mcnnMate, mintInMaster, mintInKaisya and the condition-1 range, calls ShowDialog, then
        ''' reads mblnOutFlag and, when it is True, mlngOutCD and mstrOutNM. Showing the form runs
        ''' subLIST_Get, which picks the SQL by mintInMaster and fills dgvBody, and 設定 copies the
        ''' current row to the outputs. ShowDialog is shadowed so that focus sits on the caller's
        ''' active control both before and after the dialog.
        ''' </summary>
        Public mcnnMate As OracleConnection
        ''' <summary>
        ''' 3 gives stores, 10 gives products, and any other value gives the staff list.
        ''' </summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        ' 条件１（店舗の範囲）、条件２。Flag・Name は条件を画面に出すときのもの（この画面では出さない）
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        ''' <summary>
        ''' Inclusive bounds through BETWEEN: From 1 To 10 includes codes 1 and 10.
        ''' </summary>
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String

        Friend WithEvents lblTITLE As Label
        Friend WithEvents dgvBody As DataGridView
        Friend WithEvents CD As DataGridViewTextBoxColumn
        Friend WithEvents NM As DataGridViewTextBoxColumn
        Friend WithEvents pnlFoot As Panel
        Friend WithEvents lbl01 As Label
        Friend WithEvents cmdExit As Button
        Friend WithEvents lblSelect As Label
        Friend WithEvents cmdSelect As Button

        Public Sub New()
            InitializeComponent()
        End Sub

        ' 開く前と閉じた後、呼出し元で入力中だった項目にフォーカスを置く（Windows と同じ順：開くとその項目の LostFocus が動き、
        ' 閉じた後は呼出し元がそこから次の項目へ移って確認する。Mono はメッセージボックスの後にフォーカスを遅れて戻す）
        Public Shadows Function ShowDialog() As DialogResult
            ' Takes the last visible open form other than this one, the most recently opened, as
            ' the caller.
            Dim frmCaller = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot Me)
            Dim ctlCaller As Control = If(frmCaller Is Nothing, Nothing, frmCaller.ActiveControl)
            If ctlCaller IsNot Nothing Then ctlCaller.Focus()
            ' Shadows means this runs only through a mfrmMASTER_GET reference; a call through a
            ' Form variable goes straight to the base ShowDialog and skips the focus steps.
            ShowDialog = MyBase.ShowDialog()
            If ctlCaller IsNot Nothing Then ctlCaller.Focus()
        End Function

        Private Sub InitializeComponent()
            Me.lblTITLE = New Label()
            Me.dgvBody = New DataGridView()
            Me.CD = New DataGridViewTextBoxColumn()
            Me.NM = New DataGridViewTextBoxColumn()
            Me.pnlFoot = New Panel()
            Me.lbl01 = New Label()
            Me.cmdExit = New Button()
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
                .Size = New Size(409, 28)
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            '
            'dgvBody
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
                .Columns.AddRange(New DataGridViewColumn() {Me.CD, Me.NM})
                .DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .EnableHeadersVisualStyles = False
                .Location = New Point(8, 40)
                .MultiSelect = False
                .Name = "dgvBody"
                .ReadOnly = True
                .RowHeadersVisible = False
                .RowTemplate.Height = 27
                .ScrollBars = ScrollBars.Vertical
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Size = New Size(409, 332)
                .TabIndex = 0
            End With
            With Me.CD
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = "0"
                .Name = "CD"
                .Width = 150
            End With
            With Me.NM
                .Name = "NM"
                .Width = 238
            End With
            '
            'pnlFoot
            '
            With Me.pnlFoot
                .BackColor = Color.FromArgb(192, 192, 255)
                .BorderStyle = BorderStyle.Fixed3D
                .Controls.AddRange(New Control() {Me.cmdExit, Me.lbl01, Me.cmdSelect, Me.lblSelect})
                .Location = New Point(7, 372)
                .Name = "pnlFoot"
                .Size = New Size(409, 60)
            End With
            cls共通.subFkey(Me.lbl01, "lbl01", "F1", Me.cmdExit, "cmdExit", "戻る", 4, Color.LightCoral, Color.Black)
            cls共通.subFkey(Me.lblSelect, "lblSelect", "F12", Me.cmdSelect, "cmdSelect", "設定", 320, Color.WhiteSmoke, Color.DarkGreen)
            '
            'mfrmMASTER_GET
            '
            Me.AutoScaleDimensions = New SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.ClientSize = New Size(424, 438)
            Me.ControlBox = False
            Me.Controls.AddRange(New Control() {Me.dgvBody, Me.pnlFoot, Me.lblTITLE})
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            Me.Name = "mfrmMASTER_GET"
            Me.SizeGripStyle = SizeGripStyle.Hide
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.pnlFoot.ResumeLayout(False)
            CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
        End Sub

        ' 表示のたびに結果を消し、今の条件で一覧を読み直す
        Private Sub mfrmMASTER_GET_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            If Me.Visible = True Then
                ' Outputs are cleared before loading, so closing through 戻る never carries the
                ' previous pick.
                mblnOutFlag = False
                mlngOutCD = 0
                mstrOutNM = ""
                Call subLIST_Get()
                Me.ActiveControl = dgvBody
            End If
        End Sub

        Private Sub subLIST_Get()
            Dim strMaster As String
            Dim strSQL As String
            Dim dtb As New DataTable

            Select Case mintInMaster
                Case 3
                    strMaster = "店舗"
                    strSQL = "SELECT CD, NM FROM M_TENPO WHERE KAISYA = :KAISYA AND CD BETWEEN :CD_F AND :CD_T ORDER BY CD"
                Case 10
                    ' 店舗ごとの同じ商品は 1 行にまとめる
                    strMaster = "商品"
                    ' Grouping by CD gives one row per product across the stores in range; MAX(NM)
                    ' keeps the greatest name when stores differ.
                    strSQL = "SELECT CD, MAX(NM) AS NM FROM M_SYOHN WHERE KAISYA = :KAISYA AND TENPO BETWEEN :CD_F AND :CD_T GROUP BY CD ORDER BY CD"
                Case Else
                    strMaster = "担当者"
                    strSQL = "SELECT CD, NM FROM M_TANTO WHERE KAISYA = :KAISYA ORDER BY CD"
            End Select
            Me.lblTITLE.Text = strMaster & "マスタ参照"
            Me.Text = Me.lblTITLE.Text
            Me.CD.HeaderText = strMaster & "ｺｰﾄﾞ"
            Me.NM.HeaderText = strMaster & "名称"

            Using cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.Add("KAISYA", mintInKaisya)
                ' The staff query has no range placeholders, so for 14 only KAISYA is bound, in
                ' placeholder order like the others.
                If mintInMaster <> 14 Then
                    cmd.Parameters.Add("CD_F", mlngInCond1_From)
                    cmd.Parameters.Add("CD_T", mlngInCond1_To)
                End If
                Call New OracleDataAdapter(cmd).Fill(dtb)
            End Using

            With dgvBody
                ' Rows are cleared so that a reshow does not stack lists; ToString turns a DBNull
                ' name into an empty string.
                .Rows.Clear()
                For Each dr As DataRow In dtb.Rows
                    .Rows.Add(dr("CD"), dr("NM").ToString())
                Next
                ' Making the first row current lets an immediate Enter pick it; an empty list
                ' leaves no current row.
                If .RowCount > 0 Then .CurrentCell = .Rows(0).Cells(0)
            End With
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.F1, Keys.Escape
                    cmdExit.PerformClick()
                    Return True
                Case Keys.F12, Keys.Enter
                    ' Enter is taken as 設定 before the grid sees it, so it picks the current row
                    ' instead of moving down.
                    cmdSelect.PerformClick()
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            mblnOutFlag = False
            Call Me.Close()
        End Sub

        Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
            ' With an empty list, 設定 does nothing and the form stays open.
            If dgvBody.CurrentRow Is Nothing Then Exit Sub
            With dgvBody.CurrentRow
                mlngOutCD = CLng(.Cells("CD").Value)
                mstrOutNM = CStr(.Cells("NM").Value)
            End With
            mblnOutFlag = True
            Call Me.Close()
        End Sub

        Private Sub dgvBody_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvBody.CellDoubleClick
            ' RowIndex -1 is the header row, so double-clicks on the header are ignored.
            If e.RowIndex >= 0 Then cmdSelect.PerformClick()
        End Sub

    End Class

End Namespace
