' 入力チェック付きテキストボックス：入力できる文字を絞り、抜ける時に内容を確かめて書式を付ける
' 誤った入力は NnsMsg を表示してボックスに留まり、NnsErrValue（共有の NnsErrValueSh も）を立てる
Namespace NnsTextBox
    ''' <summary>
    ''' Each focus visit is checked once: OnEnter clears mblnChecked, whichever of OnLeave and
    ''' OnLostFocus arrives first runs subExitCheck, and the later one finds mblnChecked set and
    ''' returns at once.
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        ''' <summary>
        ''' fncCheck, fncRaw and OnKeyPress branch on this value; PASSWORD bypasses both the check
        ''' and the symbol stripping, so TIME is the only mode that reaches Case Else in fncCheck.
        ''' </summary>
        Public Enum USE_MODE
            LNUM        '整数（NnsMinValue～NnsMaxValue）
            [DATE]      '日付 yyyyMMdd
            TIME        '時分 HHmm
            PASSWORD    '自由入力（そのまま表示）
        End Enum

        Public Enum CHAR_MODE
            SINGLECHAR  '半角のみ
        End Enum

        Public Property NnsMode As USE_MODE
        Public Property NnsCharMode As CHAR_MODE
        ''' <summary>
        ''' Applied in subExitCheck through CDec on the raw text and removed again by fncRaw in
        ''' OnEnter; for example "00:00" turns "0930" into 930 and then "09:30", and re-entry strips
        ''' the colon back to "0930".
        ''' </summary>
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer
        ''' <summary>
        ''' With NnsMaxValue, an inclusive LNUM range compared as Decimal; both default to 0, so an
        ''' LNUM box with neither set accepts only 0, and 9.5 fails when NnsMaxValue is 9.
        ''' </summary>
        Public Property NnsMinValue As Long
        Public Property NnsMaxValue As Long
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsSelAll As Boolean
        Public Property NnsDefault As String = ""
        Public Property NnsDecimal As Integer
        Public Property NnsOnlyChar As String = ""
        Public Property Nnsﾏｲﾅｽ As Boolean
        Public Property NnsExitCheck As Boolean = True

        ' どれかのボックスが誤った入力を持つ
        Public Shared Property NnsErrValueSh As Boolean

        Private mblnErr As Boolean
        Private mblnChecked As Boolean      'このフォーカス中に抜ける時のチェック済み
        Private mblnErrNow As Boolean       '今回のチェックで誤り（フォーカスを戻す）

        ' このボックスが誤った入力を持つ
        Public Property NnsErrValue As Boolean
            Get
                Return mblnErr
            End Get
            Set(ByVal value As Boolean)
                mblnErr = value
                ' The shared flag simply takes whatever value any box wrote last, so a later
                ' successful check in another box sets it back to False.
                NnsErrValueSh = value
            End Set
        End Property

        ' 入力内容の判定（空欄は可）
        Public Function fncCheck(ByVal strText As String) As Boolean
            ' Blank text, after Trim and symbol removal, is accepted, so an empty box never sets
            ' NnsErrValue unless NnsDefault fills it with something that fails.
            Dim strRaw As String = fncRaw(strText)
            If strRaw = "" OrElse NnsMode = USE_MODE.PASSWORD Then Return True
            Select Case NnsMode
                Case USE_MODE.LNUM
                    ' For example Nnsﾏｲﾅｽ True and NnsDecimal 2 give "^-?\d+(\.\d{1,2})?$", which
                    ' accepts "-12.5" but rejects "12.", ".5" and "1.234".
                    Dim strPat As String = "^" & If(Nnsﾏｲﾅｽ, "-?", "") & "\d+" & If(NnsDecimal > 0, "(\.\d{1," & NnsDecimal & "})?", "") & "$"
                    If Not System.Text.RegularExpressions.Regex.IsMatch(strRaw, strPat) Then Return False
                    Return CDec(strRaw) >= NnsMinValue AndAlso CDec(strRaw) <= NnsMaxValue
                Case USE_MODE.DATE
                    Dim dtm As Date
                    ' The exact pattern with the invariant culture accepts only real calendar
                    ' dates, so month 13 or day 32 returns False; slashes were already removed by
                    ' fncRaw.
                    Return Date.TryParseExact(strRaw, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm)
                Case Else   'TIME
                    ' Like "####" demands exactly four digits before the AndAlso chain reaches
                    ' CInt, so "930" fails the pattern, "2460" fails on the minutes and "0930"
                    ' passes.
                    Return strRaw Like "####" AndAlso CInt(Mid(strRaw, 1, 2)) <= 23 AndAlso CInt(Mid(strRaw, 3, 2)) <= 59
            End Select
        End Function

        ' 書式の記号を除いた入力値
        Private Function fncRaw(ByVal strText As String) As String
            If NnsMode = USE_MODE.PASSWORD Then Return strText
            Return Trim(strText).Replace("/", "").Replace(":", "").Replace(",", "")
        End Function

        ' Shift_JIS のバイト数（半角と半角カナは 1）
        Public Shared Function fncByte(ByVal strText As String) As Integer
            Dim intB As Integer = 0
            For Each c As Char In strText
                intB += If(AscW(c) < &H80 OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F), 1, 2)
            Next
            Return intB
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            mblnChecked = False
            ' Formatted text is reduced to raw digits for editing, e.g. "1,234" to "1234"; when
            ' the box is in error the text is left as typed.
            If NnsFormat <> "" AndAlso Text <> "" AndAlso Not mblnErr Then Text = fncRaw(Text)
            If NnsSelAll Then SelectAll()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            If NnsSelAll Then SelectAll()
            MyBase.OnGotFocus(e)
        End Sub

        ' Mono は Leave → Validating → LostFocus、.NET は LostFocus が先：先に来た方でチェックする
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            subExitCheck()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            ' mblnErrNow is set by subExitCheck while a failing check waits for subErrShow, and
            ' cancelling here holds focus until the message has run.
            If mblnErrNow Then e.Cancel = True
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            subExitCheck()
            MyBase.OnLostFocus(e)
        End Sub

        Private Sub subExitCheck()
            If mblnChecked OrElse mblnErrNow Then Exit Sub      '誤りの表示待ち・表示中は再チェックしない
            mblnChecked = True
            mblnErrNow = False
            If Not NnsExitCheck Then
                NnsErrValue = Not fncCheck(Text)
                Exit Sub
            End If
            If Trim(Text) = "" AndAlso NnsDefault <> "" Then Text = NnsDefault
            If fncCheck(Text) Then
                NnsErrValue = False
                ' NnsErrValue is cleared first, so the TextChanged raised by this assignment does
                ' not recheck; with NnsFormat "#,##0", "1234" becomes "1,234".
                If NnsFormat <> "" AndAlso fncRaw(Text) <> "" Then Text = Format(CDec(fncRaw(Text)), NnsFormat)
            Else
                NnsErrValue = True
                mblnErrNow = True
                ' BeginInvoke defers the message and refocus until the current focus change has
                ' finished; until then mblnErrNow blocks another check and cancels Validating.
                ' Without a handle the message runs at once.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf subErrShow)) Else subErrShow()
            End If
        End Sub

        ' 誤りを知らせてボックスに戻る
        Private Sub subErrShow()
            If NnsMsg <> "" Then MsgBox(NnsMsg, MsgBoxStyle.Exclamation)
            ' Cleared only after the message box closes, so focus moving to and from the message
            ' box cannot start another check.
            mblnErrNow = False
            If Not Focused AndAlso CanFocus Then Focus()
            SelectAll()
        End Sub

        ' プログラムが書き換えた時は誤りの印を付け直す
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' Only an existing error is re-evaluated, and only while the box is not focused, so
            ' text set by the program can clear the mark while the user's typing does not.
            If mblnErr AndAlso Not Focused Then NnsErrValue = Not fncCheck(Text)
            MyBase.OnTextChanged(e)
        End Sub

        ' Enter で次の項目へ
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return (keyData = Keys.Enter AndAlso NnsNextFocus) OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus AndAlso Not e.Handled Then
                e.SuppressKeyPress = True
                If FindForm() IsNot Nothing Then FindForm().SelectNextControl(Me, Not e.Shift, True, True, True)
            End If
        End Sub

        ' 入力できる文字を絞る
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            ' Control characters such as Backspace always pass, so deletion is never blocked by
            ' the filters below.
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub
            Dim c As Char = e.KeyChar
            Dim strOK As String
            Select Case NnsMode
                Case USE_MODE.LNUM : strOK = "0123456789" & If(Nnsﾏｲﾅｽ, "-", "") & If(NnsDecimal > 0, ".", "")
                Case USE_MODE.DATE : strOK = "0123456789/"
                Case USE_MODE.TIME : strOK = "0123456789:"
                Case Else : strOK = Nothing
            End Select
            If strOK IsNot Nothing AndAlso Not strOK.Contains(c) Then e.Handled = True
            If NnsOnlyChar <> "" AndAlso Not NnsOnlyChar.Contains(c) Then e.Handled = True
            If NnsCharMode = CHAR_MODE.SINGLECHAR AndAlso fncByte(c) > 1 Then e.Handled = True
            ' The text the keystroke would produce: with "1234" and "23" selected, typing 9 gives
            ' "194".
            Dim strNew As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, c)
            If NnsMaxByte > 0 AndAlso fncByte(strNew) > NnsMaxByte Then e.Handled = True
        End Sub

    End Class
End Namespace
