Imports Oracle.DataAccess.Client

Namespace frmSYOHN_SELECT

    ''' <summary>
    ''' 商品選択画面。会社 mintInKaisya・店舗 mintInTENPO（商品マスター店舗ロック 1 のときは店舗 0）の商品に
    ''' 選択のチェックを付けて、設定（F12）で mblnOutFlag = True、mintOutSYOHN_Max 件の mudtOutSYOHN(0..Max-1)。
    ''' 戻る（F1・Esc）は False。同じ画面を何度も表示するので、表示のたびに読み直す。
    ''' </summary>
    Public Class mFrmSYOHN_SELECT
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' One checked product handed back to the caller.
        ''' </summary>
        Public Structure SYOHN_Data
            Public lngCD As Long
            Public strSYOHNNM As String
            Public intBUMON As Integer
        End Structure

        ''' <summary>
        ''' Set by the caller before the form is shown. VisibleChanged queries through its
        ''' connection, and this form never opens or closes it.
        ''' </summary>
        Public CommDB As clsCommDB.mclsCommDB
        Public mintInKaisya As Integer
        Public mintInTENPO As Integer
        ''' <summary>
        ''' When 1, products are read from shop 0 instead of mintInTENPO. For example, with shop 12
        ''' the query uses TENPO 0.
        ''' </summary>
        Public mintSyohnTenpoLock As Integer

        Public mblnOutFlag As Boolean
        Public mintOutSYOHN_Max As Integer
        ''' <summary>
        ''' Starts empty, so a caller that reads it before any display sees zero items.
        ''' </summary>
        Public mudtOutSYOHN() As SYOHN_Data = {}

        Friend WithEvents lblTITLE As Label
        Friend WithEvents dgvBody As DataGridView
        Friend WithEvents SEL As DataGridViewCheckBoxColumn
        Friend WithEvents CD As DataGridViewTextBoxColumn
        Friend WithEvents NM As DataGridViewTextBoxColumn
        Friend WithEvents BUMON As DataGridViewTextBoxColumn
        Friend WithEvents pnlFoot As Panel
        Friend WithEvents lbl01 As Label
        Friend WithEvents cmdExit As Button
        Friend WithEvents lblSelect As Label
        Friend WithEvents cmdSelect As Button

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Me.lblTITLE = New Label()
            Me.dgvBody = New DataGridView()
            Me.SEL = New DataGridViewCheckBoxColumn()
            Me.CD = New DataGridViewTextBoxColumn()
            Me.NM = New DataGridViewTextBoxColumn()
            Me.BUMON = New DataGridViewTextBoxColumn()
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
                .Size = New Size(509, 28)
                .Text = "商品選択"
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            '
            'dgvBody（選択の列だけ変更できる）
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
                .Columns.AddRange(New DataGridViewColumn() {Me.SEL, Me.CD, Me.NM, Me.BUMON})
                .DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .EnableHeadersVisualStyles = False
                .Location = New Point(8, 40)
                .MultiSelect = False
                .Name = "dgvBody"
                .RowHeadersVisible = False
                .RowTemplate.Height = 27
                .ScrollBars = ScrollBars.Vertical
                .Size = New Size(509, 332)
                .TabIndex = 0
            End With
            With Me.SEL
                .HeaderText = "選択"
                .Name = "SEL"
                .Width = 50
            End With
            With Me.CD
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = "0"
                .HeaderText = "JANｺｰﾄﾞ"
                .Name = "CD"
                .ReadOnly = True
                .Width = 150
            End With
            With Me.NM
                .HeaderText = "商品名称"
                .Name = "NM"
                .ReadOnly = True
                .Width = 220
            End With
            With Me.BUMON
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderText = "部門"
                .Name = "BUMON"
                .ReadOnly = True
                .Width = 68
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
                .Size = New Size(509, 60)
            End With
            cls共通.subFkey(Me.lbl01, "lbl01", "F1", Me.cmdExit, "cmdExit", "戻る", 4, Color.LightCoral, Color.Black)
            cls共通.subFkey(Me.lblSelect, "lblSelect", "F12", Me.cmdSelect, "cmdSelect", "設定", 420, Color.WhiteSmoke, Color.DarkGreen)
            '
            'mFrmSYOHN_SELECT
            '
            Me.AutoScaleDimensions = New SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.ClientSize = New Size(524, 438)
            Me.ControlBox = False
            Me.Controls.AddRange(New Control() {Me.dgvBody, Me.pnlFoot, Me.lblTITLE})
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            Me.Name = "mFrmSYOHN_SELECT"
            Me.SizeGripStyle = SizeGripStyle.Hide
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Text = "商品選択"
            Me.pnlFoot.ResumeLayout(False)
            CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
        End Sub

        ' 表示のたびに結果を消し、店舗の商品を読み直す（チェックなし）
        Private Sub mFrmSYOHN_SELECT_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            ' VisibleChanged also fires on hiding; only showing the form triggers a reload.
            If Me.Visible = False Then Exit Sub
            Dim dtb As New DataTable
            mblnOutFlag = False
            mintOutSYOHN_Max = 0
            mudtOutSYOHN = New SYOHN_Data() {}

            Using cmd As New OracleCommand("SELECT CD, NM, BUMON FROM M_SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO ORDER BY CD", CommDB.mcnnMate)
                cmd.Parameters.Add("KAISYA", mintInKaisya)
                cmd.Parameters.Add("TENPO", If(mintSyohnTenpoLock = 1, 0, mintInTENPO))
                Call New OracleDataAdapter(cmd).Fill(dtb)
            End Using
            With dgvBody
                .Rows.Clear()
                For Each dr As DataRow In dtb.Rows
                    ' Values follow the column order SEL, CD, NM, BUMON, with SEL unchecked.
                    ' ToString turns a DBNull name into "".
                    .Rows.Add(False, dr("CD"), dr("NM").ToString(), dr("BUMON"))
                Next
            End With
            Me.ActiveControl = dgvBody
        End Sub

        ''' <summary>
        ''' Only F1, Esc and F12 are consumed. Other keys, such as Space for toggling a check, go on
        ''' to the grid.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.F1, Keys.Escape
                    cmdExit.PerformClick()
                    Return True
                Case Keys.F12
                    cmdSelect.PerformClick()
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            mblnOutFlag = False
            Call Me.Close()
        End Sub

        ' チェックの付いた商品だけを画面の順に返す
        Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
            Dim udtSYOHN As SYOHN_Data
            ' Commits a checkbox that is still in edit, so a check just clicked is included in
            ' Value.
            dgvBody.EndEdit()
            mintOutSYOHN_Max = 0
            ' An upper bound of -1 gives an empty array.
            ReDim mudtOutSYOHN(-1)
            For Each row As DataGridViewRow In dgvBody.Rows
                If CBool(row.Cells("SEL").Value) = True Then
                    udtSYOHN.lngCD = CLng(row.Cells("CD").Value)
                    udtSYOHN.strSYOHNNM = CStr(row.Cells("NM").Value)
                    udtSYOHN.intBUMON = CInt(row.Cells("BUMON").Value)
                    ' The array grows by one for each checked row. If rows 2 and 5 are checked,
                    ' they go to indices 0 and 1, in screen order, and Max ends at 2.
                    ReDim Preserve mudtOutSYOHN(mintOutSYOHN_Max)
                    mudtOutSYOHN(mintOutSYOHN_Max) = udtSYOHN
                    mintOutSYOHN_Max = mintOutSYOHN_Max + 1
                End If
            Next
            ' Set to True even when nothing is checked; the caller then gets Max 0.
            mblnOutFlag = True
            Call Me.Close()
        End Sub

    End Class

End Namespace
