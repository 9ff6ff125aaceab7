Namespace cls共通

    ''' <summary>
    ''' パスワード入力画面。設定（F12・Enter）で入力値を mintPassWord へ、戻る（F1・Esc）は 0。
    ''' 同じ画面を何度も表示するので、表示のたびに 0 と空欄へ戻す。
    ''' </summary>
    Public Class mFrmPassWord
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Holds a small password-entry dialog and a helper that styles a function-key caption and
        ''' button pair. The dialog leaves the typed number in mintPassWord when closed through 設定
        ''' and 0 when closed through 戻る, and the caller reads mintPassWord once it closes. subFkey
        ''' also builds the footer keys of the master lookup screen.
        ''' </summary>
        Public mintPassWord As Integer

        Friend WithEvents lblTITLE As Label
        Friend WithEvents lblPassWord As Label
        Friend WithEvents txtPassWord As TextBox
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
            Me.lblPassWord = New Label()
            Me.txtPassWord = New TextBox()
            Me.pnlFoot = New Panel()
            Me.lbl01 = New Label()
            Me.cmdExit = New Button()
            Me.lblSelect = New Label()
            Me.cmdSelect = New Button()
            Me.pnlFoot.SuspendLayout()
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
                .Size = New Size(297, 28)
                .Text = "パスワード入力"
                .TextAlign = ContentAlignment.MiddleCenter
            End With
            '
            'lblPassWord
            '
            With Me.lblPassWord
                .Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .Location = New Point(20, 52)
                .Name = "lblPassWord"
                .Size = New Size(100, 24)
                .Text = "パスワード"
                .TextAlign = ContentAlignment.MiddleRight
            End With
            '
            'txtPassWord
            '
            With Me.txtPassWord
                .Font = New Font("ＭＳ ゴシック", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .ImeMode = ImeMode.Disable
                .Location = New Point(128, 52)
                .MaxLength = 9
                .Name = "txtPassWord"
                .PasswordChar = "*"c
                .Size = New Size(120, 24)
                .TabIndex = 0
            End With
            '
            'pnlFoot
            '
            With Me.pnlFoot
                .BackColor = Color.FromArgb(192, 192, 255)
                .BorderStyle = BorderStyle.Fixed3D
                .Controls.AddRange(New Control() {Me.cmdExit, Me.lbl01, Me.cmdSelect, Me.lblSelect})
                .Location = New Point(7, 96)
                .Name = "pnlFoot"
                .Size = New Size(298, 60)
            End With
            subFkey(Me.lbl01, "lbl01", "F1", Me.cmdExit, "cmdExit", "戻る", 4, Color.LightCoral, Color.Black)
            subFkey(Me.lblSelect, "lblSelect", "F12", Me.cmdSelect, "cmdSelect", "設定", 209, Color.WhiteSmoke, Color.DarkGreen)
            '
            'mFrmPassWord
            '
            Me.AutoScaleDimensions = New SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.ClientSize = New Size(313, 162)
            Me.ControlBox = False
            Me.Controls.AddRange(New Control() {Me.txtPassWord, Me.lblPassWord, Me.pnlFoot, Me.lblTITLE})
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            Me.Name = "mFrmPassWord"
            Me.SizeGripStyle = SizeGripStyle.Hide
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Text = "パスワード入力"
            Me.pnlFoot.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        ' 表示のたびに前回の入力を消す
        Private Sub mFrmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            ' VisibleChanged also fires when the form hides; only the show case resets the value
            ' and the box.
            If Me.Visible = True Then
                mintPassWord = 0
                txtPassWord.Text = ""
                Me.ActiveControl = txtPassWord
            End If
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' Returning True stops the key from going further, so Enter in the text box sets the
            ' value instead of being handled by the box, and Esc closes with 0.
            Select Case keyData
                Case Keys.F1, Keys.Escape
                    cmdExit.PerformClick()
                    Return True
                Case Keys.F12, Keys.Enter
                    cmdSelect.PerformClick()
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            mintPassWord = 0
            Call Me.Close()
        End Sub

        ''' <summary>
        ''' MaxLength 9 keeps input at or below 999,999,999, under Integer's maximum, so only
        ''' non-digit or empty text makes TryParse fail.
        ''' </summary>
        Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
            ' 数字でない入力は 0（登録パスワードと一致しない）
            If Not Integer.TryParse(txtPassWord.Text, mintPassWord) Then mintPassWord = 0
            Call Me.Close()
        End Sub

    End Class

    ' 各画面共通
    Friend Module mod共通

        ' ファンクションキーの見出しとボタン（配信店舗設定画面と同じ形）
        Friend Sub subFkey(ByVal lbl As Label, ByVal strLblName As String, ByVal strKey As String, ByVal cmd As Button, ByVal strCmdName As String, ByVal strText As String, ByVal intLeft As Integer, ByVal colBack As Color, ByVal colFore As Color)
            ' The label goes at (intLeft, 8) and the button at (intLeft, 24); in the password
            ' dialog's 298-wide panel, intLeft 209 puts the 80-wide 設定 button at 209 to 289.
            With lbl
                .BackColor = Color.FromArgb(192, 192, 255)
                .BorderStyle = BorderStyle.Fixed3D
                .Font = New Font("MS UI Gothic", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .Location = New Point(intLeft, 8)
                .Name = strLblName
                .Size = New Size(78, 16)
                .Text = strKey
            End With
            With cmd
                .BackColor = colBack
                .Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                .ForeColor = colFore
                .Location = New Point(intLeft, 24)
                .Name = strCmdName
                .Size = New Size(80, 30)
                ' The buttons stay out of the Tab order; the keys reach them through PerformClick
                ' in each form's ProcessCmdKey.
                .TabStop = False
                .Text = strText
                .UseVisualStyleBackColor = False
            End With
        End Sub

    End Module

End Namespace
