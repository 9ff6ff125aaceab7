''' <summary>
''' 商品取込エラー一覧画面
''' </summary>
Public Class ErrorListDialog
    Inherits System.Windows.Forms.Form

    Private WithEvents lblTITLE As New System.Windows.Forms.Label
    Private WithEvents dgvBody As New System.Windows.Forms.DataGridView
    Private WithEvents pnlFoot As New System.Windows.Forms.Panel
    Private WithEvents lbl01 As New System.Windows.Forms.Label
    Private WithEvents cmdExit As New System.Windows.Forms.Button

    ''' <summary>
    ''' 行番号とメッセージを一覧に表示する
    ''' </summary>
    Public Sub New(ByVal lstErr As List(Of ErrorInfo))

        InitializeComponent()
        ' Adds one row per error, with key under 行 and Message under 内容, in list order.
        For Each udtErr In lstErr
            dgvBody.Rows.Add(udtErr.key, udtErr.Message)
        Next

    End Sub

    Private Sub InitializeComponent()

        With lblTITLE
            .BackColor = Color.Blue
            .ForeColor = Color.Yellow
            .Font = New Font("ＭＳ Ｐゴシック", 15.75!, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(128, Byte))
            .Location = New Point(8, 4)
            .Size = New Size(409, 36)
            .Text = "商品取込エラー一覧"
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        With dgvBody
            .Location = New Point(8, 44)
            .Size = New Size(409, 320)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowTemplate.Height = 27
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns.Add("LINE", "行")
            .Columns.Add("MSG", "内容")
            .Columns(0).Width = 60
            .Columns(1).Width = 328
        End With
        With lbl01
            .Font = New Font("MS UI Gothic", 9.0!)
            .Location = New Point(8, 4)
            .Size = New Size(80, 16)
            .Text = "F1"
        End With
        With cmdExit
            .BackColor = Color.LightCoral
            .Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            .Location = New Point(8, 22)
            .Size = New Size(80, 36)
            .Text = "戻る"
            .UseVisualStyleBackColor = False
        End With
        With pnlFoot
            .BackColor = Color.FromArgb(192, 192, 255)
            .BorderStyle = BorderStyle.Fixed3D
            .Location = New Point(8, 372)
            .Size = New Size(409, 66)
            .Controls.Add(lbl01)
            .Controls.Add(cmdExit)
        End With
        With Me
            .ClientSize = New Size(425, 446)
            .Controls.Add(lblTITLE)
            .Controls.Add(dgvBody)
            .Controls.Add(pnlFoot)
            .FormBorderStyle = FormBorderStyle.Fixed3D
            .KeyPreview = True
            .MaximizeBox = False
            .MinimizeBox = False
            .StartPosition = FormStartPosition.CenterParent
            .Text = lblTITLE.Text
        End With

    End Sub

    Private Sub ErrorListDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on, so the form gets these keys first and F1 or Esc closes it even while
        ' the grid has focus.
        If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

End Class
