' ファンクションキーパネル：画面下部にメッセージ行と F1～F12 のボタン（上に小さな見出し）を表示する
' Shift 押下中は 13～24 のキーを表示し、F1～F12 は 13～24 として扱う
Namespace cntFkeyPanel
    ''' <summary>
    ''' A bottom-docked strip with a message line and twelve buttons that show either keys 1–12 or
    ''' 13–24 from 25-slot settings arrays. The owner fills the mcntFP arrays (indices 1–24, slot 0
    ''' unused), calls cntsubFP_Disp to push them onto the controls, and handles cntFkey_Down, which
    ''' carries the logical key number. Button clicks go through cntFkey_Down_Chk, as can the
    ''' owner's own key handling, so both apply the current shift offset and the enabled flag.
    ''' mintShift, set only by cntsubFP_Disp, is the state that display, clicks and mouse events
    ''' share.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC() As Boolean     'キー有効
        Public mcntFPstrL_NAME() As String      '見出し
        Public mcntFPstrB_NAME() As String      'ボタン表示名
        Public mcntFPcolBColor() As Color
        Public mcntFPcolFColor() As Color
        Public mcntFPstrMsg As String = ""      'メッセージ行

        Public Event cntFkey_Down(ByVal intKey As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        ''' <summary>
        ''' Slot 0 of each is unused; button i stands for key i, or i + 12 while 13–24 is shown.
        ''' </summary>
        Private mlbl(12) As Label
        Private mbtn(12) As Button
        Private mlblMsg As New Label With {.TextAlign = ContentAlignment.MiddleLeft, .ForeColor = Color.Blue}
        Private mintShift As Integer            '0: F1～F12 表示、12: Shift 表示中

        ' フォーカスを取らないボタン（押してもテキストボックスから抜けない）
        Private Class FButton
            Inherits Button
            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
            End Sub
        End Class

        Public Sub New()
            Dock = DockStyle.Bottom
            Height = 100
            Controls.Add(mlblMsg)
            For i As Integer = 1 To 12
                ' A copy of the loop variable, so each lambda keeps its own button number.
                Dim intI As Integer = i
                mlbl(i) = New Label With {.TextAlign = ContentAlignment.BottomCenter, .Font = New Font(Font.FontFamily, 8)}
                mbtn(i) = New FButton With {.Name = "btnF" & i}
                AddHandler mbtn(i).Click, Sub() cntFkey_Down_Chk(intI)
                ' mintShift is read when the mouse event fires, so the number follows the side now
                ' shown, e.g. button 3 reports 15 while 13–24 are shown.
                AddHandler mbtn(i).MouseEnter, Sub() RaiseEvent cntFkey_Mouse(True, intI + mintShift)
                AddHandler mbtn(i).MouseLeave, Sub() RaiseEvent cntFkey_Mouse(False, intI + mintShift)
                Controls.Add(mlbl(i))
                Controls.Add(mbtn(i))
            Next
            Call mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            ' ReDim clears every slot: all keys disabled, names Nothing, colors Color.Empty;
            ' nothing changes on screen until cntsubFP_Disp runs.
            ReDim mcntFPintF_FUNC(24)
            ReDim mcntFPstrL_NAME(24)
            ReDim mcntFPstrB_NAME(24)
            ReDim mcntFPcolBColor(24)
            ReDim mcntFPcolFColor(24)
            mcntFPstrMsg = ""
        End Sub

        ' 1: F1～F12 表示、2: Shift 側 13～24 表示、5: メッセージ表示
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    ' Mode 2 sets the offset to 12 and mode 1 sets it to 0; any mode other than 1,
                    ' 2 or 5 changes nothing.
                    mintShift = If(intMode = 2, 12, 0)
                    For i As Integer = 1 To 12
                        Dim k As Integer = i + mintShift
                        mlbl(i).Text = mcntFPstrL_NAME(k)
                        With mbtn(i)
                            .Text = mcntFPstrB_NAME(k)
                            ' An unset (Empty) color falls back to the system button colors.
                            .BackColor = If(mcntFPcolBColor(k).IsEmpty, SystemColors.Control, mcntFPcolBColor(k))
                            .ForeColor = If(mcntFPcolFColor(k).IsEmpty, SystemColors.ControlText, mcntFPcolFColor(k))
                            .Enabled = mcntFPintF_FUNC(k)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
            End Select
        End Sub

        ' intKey: 1～12（F1～F12）、Shift 表示中は 12 を足す。有効なキーのみ cntFkey_Down を起こす
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            ' E.g. F3 while 13–24 is shown becomes 15; numbers already in 13–24 pass unchanged,
            ' and anything outside 1–24 is ignored.
            If intKey <= 12 Then intKey += mintShift
            If intKey < 1 OrElse intKey > 24 Then Exit Sub
            If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' OnLayout can run during the constructor, before the buttons exist; mbtn(12) is
            ' created last, so its presence means all twelve exist.
            If mbtn(12) Is Nothing Then Exit Sub
            ' Width 800 gives intW = 784 \ 12 = 65; key 5 starts at 4 × 65 + 8 = 268 and key 12 at
            ' 11 × 65 + 16 = 731, ending at 796, and the two 8-pixel gaps after keys 4 and 8 use
            ' the 16 reserved.
            Dim intW As Integer = (Width - 16) \ 12          '4 キーごとに 8 の間
            mlblMsg.SetBounds(4, 2, Width - 8, 20)
            For i As Integer = 1 To 12
                Dim intX As Integer = (i - 1) * intW + ((i - 1) \ 4) * 8
                mlbl(i).SetBounds(intX, 22, intW, 16)
                ' Buttons sit under the 16-high caption and take the rest of the height, which is
                ' 58 at the default height of 100.
                mbtn(i).SetBounds(intX + 1, 38, intW - 2, Height - 42)
            Next
        End Sub

    End Class
End Namespace
