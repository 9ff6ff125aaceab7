' フォームのテスト用：次に開くモーダル画面（MsgBox / MessageBox / ShowDialog）に答える、コントロール検索、イベント処理
Public Module TestUi

    ' 次に開く画面（今開いている画面と frmExcept 以外で最も新しい表示中の画面）に act を実行する
    ' テストのスレッドの Timer で監視する（モーダル画面の表示中も動く）。画面が開かなかった時は返す Timer を Dispose する
    Public Function subAnswer(ByVal act As Action(Of Form), ByVal ParamArray frmExcept() As Form) As Timer
        ' Takes a snapshot of the forms open now plus frmExcept; only a form that is not in this
        ' list is treated as the new screen.
        Dim lstOld As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        lstOld.AddRange(frmExcept)
        ' A Windows Forms Timer ticks through the message loop of the thread that created it, so
        ' it keeps firing while a modal dialog's loop runs on that thread.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                ' Scanning from the highest index down means the most recently opened visible form
                ' wins.
                For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                    Dim frm As Form = Application.OpenForms(i)
                    If frm.Visible AndAlso Not lstOld.Contains(frm) Then
                        ' The timer is stopped and disposed before act runs, so no further tick
                        ' can start while act is running, even if act opens or waits on another
                        ' modal screen.
                        tmr.Stop()
                        tmr.Dispose()
                        act(frm)
                        Exit Sub
                    End If
                Next
            End Sub
        tmr.Start()
        Return tmr
    End Function

    ' 次に開く画面のボタン（Text または Name）を押す。画面の文言を返す箱 strMsg(0) を渡せる
    Public Function subAnswerClick(ByVal strButton As String, Optional ByVal strMsg() As String = Nothing) As Timer
        Return subAnswer(Sub(frm)
                             ' The one-element array acts as an output box, because the lambda
                             ' cannot write through a ByRef argument.
                             If strMsg IsNot Nothing Then strMsg(0) = fncMsgText(frm)
                             subClick(frm, strButton)
                         End Sub)
    End Function

    ' 次に開く保存の画面（Mono の FileDialog）でファイル名 strFile を入れて保存し、その後の MsgBox に OK で答える
    Public Sub subAnswerSave(ByVal strFile As String)
        subAnswer(Sub(d)
                      ' The first editable (DropDown style) combo box in the dialog is taken as
                      ' the file name field.
                      fncFindAll(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                      ' The OK answer is set up before Save is clicked, because Save may open a
                      ' modal MsgBox that blocks until it is answered.
                      subAnswerClick("OK")
                      subClick(d, "Save")
                  End Sub)
    End Sub

    ' 画面のボタンを Text（&は無視）または Name で探して押す。Mono の MessageBox は英語表示なので「はい」等も読み替える
    Public Sub subClick(ByVal frm As Form, ByVal strButton As String)
        ' IndexOf gives -1 for an unmapped label, so Choose picks item 1, the original text; "はい"
        ' gives 0, so Choose picks item 2, "Yes".
        Dim strEng As String = Choose(Array.IndexOf({"はい", "いいえ", "キャンセル"}, strButton) + 2, strButton, "Yes", "No", "Cancel")
        Dim btn As Button = fncFindAll(frm).OfType(Of Button)().FirstOrDefault(
            Function(b) b.Name = strButton OrElse b.Text.Replace("&", "") = strButton OrElse b.Text.Replace("&", "") = strEng)
        If btn Is Nothing Then Throw New InvalidOperationException("button not found: " & strButton & " on " & frm.Text)
        btn.PerformClick()
    End Sub

    ' MessageBox の本文（Mono では Label ではなく内部の msgbox_text）、なければ Text
    Public Function fncMsgText(ByVal frm As Form) As String
        ' Reads the private instance field by reflection; forms that lack this field get Nothing
        ' here and fall through to the label lookup.
        Dim fld = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fld IsNot Nothing Then Return CStr(fld.GetValue(frm))
        Dim lbl = fncFindAll(frm).OfType(Of Label)().FirstOrDefault()
        ' The first label in depth-first order is used, or the form caption if the form has no
        ' labels.
        Return If(lbl Is Nothing, frm.Text, lbl.Text)
    End Function

    ' 名前でコントロールを再帰的に探す
    Public Function fncFind(ByVal ctl As Control, ByVal strName As String) As Control
        Return fncFindAll(ctl).FirstOrDefault(Function(c) c.Name = strName)
    End Function

    Public Function fncFindAll(ByVal ctl As Control) As IEnumerable(Of Control)
        Dim lst As New List(Of Control)
        ' Builds the whole list eagerly in pre-order: each control comes first, followed by all of
        ' its descendants.
        For Each c As Control In ctl.Controls
            lst.Add(c)
            lst.AddRange(fncFindAll(c))
        Next
        Return lst
    End Function

    ' intMs ミリ秒の間イベントを処理する
    Public Sub subPump(Optional ByVal intMs As Integer = 200)
        ' The loop body always runs at least once, even when intMs is zero or negative, and each
        ' pass sleeps 10 ms after DoEvents.
        Dim dtEnd As Date = Now.AddMilliseconds(intMs)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < dtEnd
    End Sub

End Module
