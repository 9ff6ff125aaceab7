''' <summary>
''' 端末設定画面（処理店舗・開始モード）
''' </summary>
Public Class FrmH1218NI_設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepted as valid without a name lookup and shown as the all-shops setting.
    ''' </summary>
    Private Const 全店舗 As Integer = 99999

    Private WithEvents lblTITLE As New System.Windows.Forms.Label
    Private WithEvents lbl処理店舗 As New System.Windows.Forms.Label
    Private WithEvents txt処理店舗 As New System.Windows.Forms.TextBox
    Private WithEvents lbl店舗名称 As New System.Windows.Forms.Label
    Private WithEvents lbl開始モード As New System.Windows.Forms.Label
    ''' <summary>
    ''' The index of each button is the mode value it stands for: 0 フリー, 1 新規, 2 変更.
    ''' </summary>
    Private rdoMode(2) As System.Windows.Forms.RadioButton
    Private WithEvents pnlFoot As New System.Windows.Forms.Panel
    Private WithEvents lbl01 As New System.Windows.Forms.Label
    Private WithEvents cmdExit As New System.Windows.Forms.Button
    Private WithEvents lblSelect As New System.Windows.Forms.Label
    Private WithEvents cmdSelect As New System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim fntItem As New Font("MS UI Gothic", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Dim fntButton As New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Dim strMode() As String = {"フリー", "新規", "変更"}

        With lblTITLE
            .BackColor = Color.Blue
            .ForeColor = Color.Yellow
            .Font = New Font("ＭＳ Ｐゴシック", 15.75!, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(128, Byte))
            .Location = New Point(8, 4)
            .Size = New Size(409, 36)
            .Text = "端末設定"
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        With lbl処理店舗
            .Font = fntItem
            .Location = New Point(16, 56)
            .Size = New Size(100, 27)
            .Text = "処理店舗"
        End With
        With txt処理店舗
            .Font = fntItem
            .Location = New Point(120, 54)
            .Size = New Size(70, 27)
            .MaxLength = 5
            .TextAlign = HorizontalAlignment.Right
        End With
        With lbl店舗名称
            .Font = fntItem
            .Location = New Point(196, 56)
            .Size = New Size(220, 27)
        End With
        With lbl開始モード
            .Font = fntItem
            .Location = New Point(16, 96)
            .Size = New Size(100, 27)
            .Text = "開始モード"
        End With
        For intI As Integer = 0 To 2
            rdoMode(intI) = New System.Windows.Forms.RadioButton
            With rdoMode(intI)
                .Font = fntItem
                .Location = New Point(120 + intI * 90, 94)
                .Size = New Size(86, 27)
                .Text = strMode(intI)
            End With
            Me.Controls.Add(rdoMode(intI))
        Next
        With lbl01
            .Location = New Point(8, 4)
            .Size = New Size(80, 16)
            .Text = "F1"
        End With
        With cmdExit
            .BackColor = Color.LightCoral
            .Font = fntButton
            .Location = New Point(8, 22)
            .Size = New Size(80, 36)
            .Text = "戻る"
            .UseVisualStyleBackColor = False
        End With
        With lblSelect
            .Location = New Point(320, 4)
            .Size = New Size(80, 16)
            .Text = "F12"
        End With
        With cmdSelect
            .BackColor = Color.WhiteSmoke
            .ForeColor = Color.DarkGreen
            .Font = fntButton
            .Location = New Point(320, 22)
            .Size = New Size(80, 36)
            .Text = "設定"
            .UseVisualStyleBackColor = False
        End With
        With pnlFoot
            .BackColor = Color.FromArgb(192, 192, 255)
            .BorderStyle = BorderStyle.Fixed3D
            .Location = New Point(8, 136)
            .Size = New Size(409, 66)
            .Controls.AddRange(New Control() {lbl01, cmdExit, lblSelect, cmdSelect})
        End With
        With Me
            .ClientSize = New Size(425, 210)
            .Controls.AddRange(New Control() {lblTITLE, lbl処理店舗, txt処理店舗, lbl店舗名称, lbl開始モード, pnlFoot})
            .FormBorderStyle = FormBorderStyle.Fixed3D
            .KeyPreview = True
            .MaximizeBox = False
            .MinimizeBox = False
            .StartPosition = FormStartPosition.CenterParent
            .Text = lblTITLE.Text
        End With
    End Sub

    Private Sub FrmH1218NI_設定_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txt処理店舗.Text = CStr(gintIni処理店舗)
        Call sub店舗名称表示()
        ' A saved mode outside 0 to 2 falls back to the first button.
        rdoMode(If(gintIniメンテMode >= 0 And gintIniメンテMode <= 2, gintIniメンテMode, 0)).Checked = True
    End Sub

    Private Sub FrmH1218NI_設定_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' F1 closes without saving anything.
            Case Keys.F1 : Me.Close()
            Case Keys.F12 : Call sub設定()
        End Select
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
        Call sub設定()
    End Sub

    ''' <summary>
    ''' Refreshes the shop name whenever focus leaves the box.
    ''' </summary>
    Private Sub txt処理店舗_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt処理店舗.Leave
        Call sub店舗名称表示()
    End Sub

    ''' <summary>
    ''' 店舗名称を表示し、登録済み店舗か全店舗（99999）なら True を返す
    ''' </summary>
    Private Function sub店舗名称表示() As Boolean
        ' Text that is empty or not numeric counts as unregistered.
        If Not IsNumeric(txt処理店舗.Text) Then
            lbl店舗名称.Text = "店舗未登録"
            Return False
        End If
        If CInt(txt処理店舗.Text) = 全店舗 Then
            lbl店舗名称.Text = "全店舗（配信）"
            Return True
        End If
        lbl店舗名称.Text = gFncTenpo_NM_Get(CInt(txt処理店舗.Text))
        ' An empty name from the lookup counts as unregistered.
        If lbl店舗名称.Text = "" Then
            lbl店舗名称.Text = "店舗未登録"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 処理店舗と開始モードを共通変数と端末設定に書き戻す
    ''' </summary>
    Private Sub sub設定()
        Dim intMode As Integer

        ' Both the globals and the settings stay unchanged until the shop passes this check.
        If sub店舗名称表示() = False Then
            MsgBox("店舗未登録です。", vbOKOnly, "注意")
            txt処理店舗.Focus()
            Exit Sub
        End If
        For intI As Integer = 0 To 2
            ' Exactly one button is checked from Load onward, so intMode always takes that
            ' button's index.
            If rdoMode(intI).Checked Then intMode = intI
        Next

        ' The globals are updated first, and the settings then get the same values as strings.
        gintIni処理店舗 = CInt(txt処理店舗.Text)
        gintIniメンテMode = intMode
        With gobjCommDB.Xml初期設定
            .Xml処理店舗 = CStr(gintIni処理店舗)
            .XmlメンテMode = CStr(gintIniメンテMode)
        End With
        Me.Close()
    End Sub

End Class
