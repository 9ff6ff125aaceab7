' ダイアログ（マスタ参照、商品選択、ミックスマッチ一覧・CSV 出力、パスワード）：サンプル DB で開き、人と同じように答える
Public Class DialogTests

    Public Sub New()
        TestDb.Reset()
    End Sub

    ' 次に開く画面の一覧の strCol 列を集めてから act を行う（集めた値は ShowDialog の後に見る）
    Private Function fncAnswer(ByVal strCol As String, ByVal act As Action(Of Form, DataGridView)) As List(Of String)
        ' The handler runs when the next form opens, inside ShowDialog. It copies column strCol of
        ' every dgvBody row, with Convert.ToString turning an empty cell into "", and then runs
        ' act, which has to end the dialog. The returned list is still empty when this function
        ' returns.
        Dim lst As New List(Of String)
        TestUi.subAnswer(Sub(frm)
                             Dim dgv = CType(TestUi.fncFind(frm, "dgvBody"), DataGridView)
                             For Each row As DataGridViewRow In dgv.Rows
                                 lst.Add(Convert.ToString(row.Cells(strCol).Value))
                             Next
                             act(frm, dgv)
                         End Sub)
        Return lst
    End Function

    ' strCol が objValue の行を選んで設定を押す
    Private Sub subPick(ByVal frm As Form, ByVal dgv As DataGridView, ByVal strCol As String, ByVal objValue As Object)
        ' First throws when no row matches. Equals compares boxed values together with their type,
        ' so objValue must have the cell's own type: an Integer 3 does not equal a Long 3.
        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(strCol).Value.Equals(objValue)).Cells(strCol)
        TestUi.subClick(frm, "cmdSelect")
    End Sub

    <Fact>
    Public Sub マスタ参照は範囲の行を出し選んだ行を返す()
        ' Master 3 with a CD range of 2 to 3 lists stores 2 and 3; picking 3 returns its code and
        ' name.
        Dim frm As New frmMASTER_GET.mfrmMASTER_GET With {.mcnnMate = TestDb.NewCommDB().mcnnMate, .mintInKaisya = 1, .mintInMaster = 3, .mlngInCond1_From = 2, .mlngInCond1_To = 3}
        Dim lst = fncAnswer("CD", Sub(f, dgv) subPick(f, dgv, "CD", 3))
        frm.ShowDialog()
        Assert.Equal({"2", "3"}, lst)
        Assert.True(frm.mblnOutFlag) : Assert.Equal(3L, frm.mlngOutCD) : Assert.Equal("郊外店", frm.mstrOutNM)

        ' 同じ画面で商品：範囲の店舗の商品を 1 回ずつ。戻るは何も返さない
        frm.mintInMaster = 10
        lst = fncAnswer("CD", Sub(f, dgv) TestUi.subClick(f, "cmdExit"))
        frm.ShowDialog()
        Assert.Equal({"4900000000016", "4900000000054", "4900000000085", "4900000000108"}, lst)
        Assert.False(frm.mblnOutFlag) : Assert.Equal(0L, frm.mlngOutCD)

        ' 担当者は店舗の範囲によらない
        frm.mintInMaster = 14
        lst = fncAnswer("NM", Sub(f, dgv) subPick(f, dgv, "CD", 2))
        frm.ShowDialog()
        Assert.Equal({"山田太郎", "佐藤花子", "鈴木一郎"}, lst)
        Assert.Equal(2L, frm.mlngOutCD) : Assert.Equal("佐藤花子", frm.mstrOutNM)
    End Sub

    <Fact>
    Public Sub 商品選択はチェックした商品だけ返す()
        ' Rows 0 and 2 are checked, so two products come back. mudtOutSYOHN holds them from index
        ' 0, which makes index 1 the second checked row, 4900000000085.
        Dim frm As New frmSYOHN_SELECT.mFrmSYOHN_SELECT With {.CommDB = TestDb.NewCommDB(), .mintInKaisya = 1, .mintInTENPO = 2}
        Dim lst = fncAnswer("CD", Sub(f, dgv)
                                      dgv.Rows(0).Cells("SEL").Value = True
                                      dgv.Rows(2).Cells("SEL").Value = True
                                      TestUi.subClick(f, "cmdSelect")
                                  End Sub)
        frm.ShowDialog()
        Assert.Equal({"4900000000016", "4900000000054", "4900000000085"}, lst)
        Assert.True(frm.mblnOutFlag) : Assert.Equal(2, frm.mintOutSYOHN_Max) : Assert.Equal(1, UBound(frm.mudtOutSYOHN))
        With frm.mudtOutSYOHN(1)
            Assert.Equal({"4900000000085", "ガム", "10"}, {CStr(.lngCD), .strSYOHNNM, CStr(.intBUMON)})
        End With

        ' 店舗ロックでは店舗 0 の商品、チェックは付いていない。戻るは何も返さない
        frm.mintSyohnTenpoLock = 1
        lst = fncAnswer("SEL", Sub(f, dgv) TestUi.subClick(f, "cmdExit"))
        frm.ShowDialog()
        Assert.Equal({"False", "False"}, lst)
        ' mintOutSYOHN_Max is back at 0 after the exit, so the earlier result is not kept.
        Assert.False(frm.mblnOutFlag) : Assert.Equal(0, frm.mintOutSYOHN_Max)
    End Sub

    <Fact>
    Public Sub ミックスマッチ一覧は店舗の範囲を出し選んだ番号を返す()
        Dim frm As New frmMIXMT_Out.mFrmMIXMT_OUT With {.mintInKaisya = 1, .mintInMaster = 18, .mintInMode = 0, .mbln選択 = True, .mlngInCond1_From = 1, .mlngInCond1_To = 1}
        ' Items 1 to 50 are enabled and the store range is 1 to 1, so the list shows that store's
        ' three mix matches.
        For i = 1 To 50 : frm.mblnIn有効(i) = True : Next
        Dim lst = fncAnswer("NM", Sub(f, dgv) subPick(f, dgv, "CD", 2))
        frm.ShowDialog()
        Assert.Equal({"お茶よりどり", "お菓子まとめ買い", "文具セール"}, lst)
        Assert.True(frm.mblnOutFlag) : Assert.Equal(1L, frm.mlngOutTENPO) : Assert.Equal(2L, frm.mlngOutCD)
    End Sub

    <Fact>
    Public Sub ミックスマッチ出力は検索した範囲の有効な項目をCSVへ書く()
        ' This is a fixed temp path, so it is deleted first; a file from an earlier run then
        ' cannot satisfy the check.
        Dim strFile = IO.Path.Combine(IO.Path.GetTempPath(), "DialogTests_mix.csv")
        IO.File.Delete(strFile)
        Dim frm As New frmMIXMT_Out.mFrmMIXMT_OUT With {.mintInKaisya = 1, .mintInMaster = 18, .mintInMode = 1}
        ' Only items 2, 3, 4, 5 and 10 are enabled; the expected CSV has five columns, as many as
        ' there are enabled items.
        For Each i In {2, 3, 4, 5, 10} : frm.mblnIn有効(i) = True : Next
        Dim intRows As Integer
        TestUi.subAnswer(Sub(f)
                             ' 範囲を 2～3 にして検索（F11）
                             frm.txtInPnl1_F.Text = "2" : frm.txtInPnl1_T.Text = "3"
                             TestUi.subClick(f, "cmdSearch")
                             intRows = CType(TestUi.fncFind(f, "dgvBody"), DataGridView).RowCount
                             ' F9 出力：保存の画面でファイル名を入れて保存、終了のメッセージに OK
                             TestUi.subAnswerSave(strFile)
                             TestUi.subClick(f, "cmdOut")
                             TestUi.subClick(f, "cmdExit")
                         End Sub)
        frm.ShowDialog()
        Assert.Equal(1, intRows)
        Assert.False(frm.mblnOutFlag)
        ' The file is written in Shift_JIS, so it is read back in that encoding.
        Assert.Equal({"店舗,番号,名称,開始日,金額１", "2,1,お茶よりどり,20260101,200"}, IO.File.ReadAllLines(strFile, Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    <Fact>
    Public Sub パスワードは入力を返し戻ると0()
        Dim frm As New cls共通.mFrmPassWord
        ' Each case is 'typed text,button,expected mintPassWord': 1234 with select gives 1234,
        ' exit gives 0, and the non-numeric 12a gives 0.
        For Each strCase In {"1234,cmdSelect,1234", "99,cmdExit,0", "12a,cmdSelect,0"}
            Dim str() = strCase.Split(","c)
            TestUi.subAnswer(Sub(f)
                                 TestUi.fncFind(f, "txtPassWord").Text = str(0)
                                 TestUi.subClick(f, str(1))
                             End Sub)
            ' The same dialog object is reused; the 0 after the first case shows that a previous
            ' entry is not kept.
            frm.ShowDialog()
            Assert.Equal(CInt(str(2)), frm.mintPassWord)
        Next
    End Sub

End Class
