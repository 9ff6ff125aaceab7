Imports NnsTextBox.NnsTextBox

' 入力ボックス（NnsTextBox）と F キーパネルのテスト
Public Class ControlTests

    ' 画面に入力ボックスと次のボックスを置いて、値を入れて抜ける。出たメッセージを返す
    Private Function fncLeave(ByVal txt As NnsTextBox.NnsTextBox, ByVal strText As String, Optional ByVal frm As Form = Nothing) As String
        ' Without a form, a new one is made holding the box and a plain TextBox named txtNext
        ' after it. Later calls pass txt.FindForm(), so the same box is entered again with its
        ' error flags.
        If frm Is Nothing Then
            frm = New Form
            frm.Controls.Add(txt)
            frm.Controls.Add(New TextBox With {.Name = "txtNext", .Top = 40})
            frm.Show()
        End If
        txt.Focus()
        subPump(100)
        txt.Text = strText
        Dim strMsg(0) As String
        ' subAnswerClick arms a timer that presses OK on the next message box and writes the box's
        ' text into strMsg(0). If no box appears, the entry stays Nothing, which the tests assert
        ' as Null.
        Dim tmr As Timer = subAnswerClick("OK", strMsg)
        ' Moving focus away runs the box's Leave check. The 600 ms pump lets the check and any
        ' message finish, and the timer is then disposed so it cannot answer a later test's box.
        fncFind(frm, "txtNext").Focus()
        subPump(600)
        tmr.Dispose()
        Return strMsg(0)
    End Function

    Private Function fncBox(ByVal udtMode As USE_MODE, ByVal strFormat As String, Optional ByVal lngMax As Long = 0) As NnsTextBox.NnsTextBox
        ' NnsMsg is set to 'bad ' plus the mode name, e.g. 'bad LNUM', so the returned message
        ' shows which check fired.
        Return New NnsTextBox.NnsTextBox With {.NnsMode = udtMode, .NnsFormat = strFormat, .NnsMaxValue = lngMax, .NnsMsg = "bad " & udtMode.ToString()}
    End Function

    <Fact>
    Public Sub LNUM_out_of_range_shows_message_keeps_focus_and_flags_error()
        Dim txt = fncBox(USE_MODE.LNUM, "##0", 999)
        ' 1000 is above NnsMaxValue 999: the message shows, both the box's error flag and the
        ' shared one are set, and focus stays in the box.
        Assert.Equal("bad LNUM", fncLeave(txt, "1000"))
        Assert.True(txt.NnsErrValue)
        Assert.True(NnsTextBox.NnsTextBox.NnsErrValueSh)
        Assert.True(txt.Focused)
        Assert.Null(fncLeave(txt, "12", txt.FindForm()))
        Assert.False(txt.NnsErrValue)
        Assert.False(NnsTextBox.NnsTextBox.NnsErrValueSh)
        Assert.Equal("12", txt.Text)
        txt.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Amount_is_formatted_with_commas_and_read_back_plain_on_entry()
        Dim txt = fncBox(USE_MODE.LNUM, "#,###,##0", 9999999)
        Assert.Null(fncLeave(txt, "1000000"))
        Assert.Equal("1,000,000", txt.Text)
        ' CInt accepts the thousands separators, so the formatted text still reads back as
        ' 1000000.
        Assert.Equal(1000000, CInt(Trim(txt.Text)))
        txt.Focus()
        subPump(100)
        ' Entering the box again removes the commas.
        Assert.Equal("1000000", txt.Text)
        txt.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Date_must_be_a_real_date_and_is_formatted()
        Dim txt = fncBox(USE_MODE.DATE, "0000/00/00")
        ' 20260230 has eight digits, but day 30 does not exist in month 02, so the date check
        ' refuses it.
        Assert.Equal("bad DATE", fncLeave(txt, "20260230"))
        Assert.True(txt.NnsErrValue)
        Assert.Null(fncLeave(txt, "20261215", txt.FindForm()))
        Assert.Equal("2026/12/15", txt.Text)
        Assert.Null(fncLeave(txt, "2026/12/15", txt.FindForm()))
        Assert.False(txt.NnsErrValue)
        txt.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Time_must_be_0000_to_2359_and_is_formatted()
        Dim txt = fncBox(USE_MODE.TIME, "00:00")
        ' 2400 fails on the hour and 1260 on the minutes.
        Assert.Equal("bad TIME", fncLeave(txt, "2400"))
        Assert.Equal("bad TIME", fncLeave(txt, "1260", txt.FindForm()))
        Assert.Null(fncLeave(txt, "0930", txt.FindForm()))
        Assert.Equal("09:30", txt.Text)
        txt.FindForm().Close()
    End Sub

    <Fact>
    Public Sub ExitCheck_off_leaves_without_message()
        Dim txt = fncBox(USE_MODE.LNUM, "##0", 999)
        ' With NnsExitCheck off, out-of-range text leaves the box with no message and focus moves
        ' on.
        txt.NnsExitCheck = False
        Assert.Null(fncLeave(txt, "1000"))
        Assert.False(txt.Focused)
        Assert.Equal("1000", txt.Text)
        txt.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Fkey_panel_maps_shift_set_skips_disabled_keys_and_reports_mouse()
        Dim pnl As New cntFkeyPanel.cntFkeyPanel
        Dim lstDown As New List(Of Integer)
        Dim lstMouse As New List(Of String)
        AddHandler pnl.cntFkey_Down, Sub(n) lstDown.Add(n)
        AddHandler pnl.cntFkey_Mouse, Sub(b, n) lstMouse.Add(b & ":" & n)
        ' Enables F1 and, in the Shift set, F13 and F15; F3 stays disabled. Disp(1) shows the
        ' plain set and Disp(2) the Shift set, so key 1 reports 1, then 13 after the switch, and
        ' the F3 button reports 15.
        pnl.mcntFPintF_FUNC(1) = True
        pnl.mcntFPintF_FUNC(13) = True
        pnl.mcntFPintF_FUNC(15) = True
        pnl.cntsubFP_Disp(1)
        pnl.cntFkey_Down_Chk(1)
        pnl.cntFkey_Down_Chk(3)             '無効
        pnl.cntsubFP_Disp(2)                'Shift 押下中
        pnl.cntFkey_Down_Chk(1)
        Dim btn As Control = fncFind(pnl, "btnF3")
        Dim flg = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' OnClick and the mouse handlers are protected, so they are invoked through reflection.
        btn.GetType().GetMethod("OnClick", flg).Invoke(btn, {EventArgs.Empty})     'フォーカスを取らないボタンの押下
        Assert.Equal({1, 13, 15}, lstDown)
        btn.GetType().GetMethod("OnMouseEnter", flg).Invoke(btn, {EventArgs.Empty})
        btn.GetType().GetMethod("OnMouseLeave", flg).Invoke(btn, {EventArgs.Empty})
        ' Mouse enter and leave report True and False, each with the key number of the set that is
        ' shown.
        Assert.Equal({"True:15", "False:15"}, lstMouse)
    End Sub

End Class
