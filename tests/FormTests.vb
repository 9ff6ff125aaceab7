Imports Xunit.Abstractions
Imports Xunit.Sdk
Imports H1218NI
Imports GrapeCity.Win.MultiRow

' テストをメソッド名の順に行う（本画面は 1 プロセスに 1 つ：起動から終了までを順に辿る）
Public Class FormOrder
    Implements ITestCaseOrderer
    ''' <summary>
    ''' Sorts by method name, comparing UTF-16 code units. '1' (U+0031) sorts before letters and
    ''' kana, so J05_1 runs before J05_番号, and J10_1 and J10_2 run before J10_F12 and long before
    ''' J14, although they are written after it. J01_起動で comes before J01_起動の because で precedes の.
    ''' </summary>
    Public Function OrderTestCases(Of T As ITestCase)(ByVal cases As IEnumerable(Of T)) As IEnumerable(Of T) Implements ITestCaseOrderer.OrderTestCases
        Return cases.OrderBy(Function(c) c.TestMethod.Method.Name, StringComparer.Ordinal)
    End Function
End Class

' 本画面 mFrmH1218NI：起動（J01）から終了（J14）までの仕事を名前の順に F キー・入力ボックス・明細で人と同じように行い、画面と DB を確かめる
<TestCaseOrderer("H1218NI.Tests.FormOrder", "H1218NI.Tests")>
Public Class FormTests
    Implements IClassFixture(Of FormTests.Screen)

    ' 画面を一度だけ作って表示する。終わりに設定ファイルを元（出力フォルダーの INI）に戻す
    Public Class Screen
        Implements IDisposable
        ''' <summary>
        ''' One form serves all tests, so each test continues from the state that the previous one,
        ''' in name order, left behind.
        ''' </summary>
        Public frm As mFrmH1218NI
        Public strStart As String               '起動時に開いた担当者参照の題
        Private mstrIni As String = Application.StartupPath & "/INI"
        ''' <summary>
        ''' Field initializers run before the constructor copies the INI folder, so this records
        ''' whether the folder existed beforehand. Dispose uses it to either restore the file or
        ''' delete the folder.
        ''' </summary>
        Private mblnHad As Boolean = IO.Directory.Exists(Application.StartupPath & "/INI")

        Public Sub New()
            TestDb.Reset()
            ' The input boxes' shared error flag is process-wide, so a value left by tests that
            ' ran earlier would otherwise carry into this screen.
            NnsTextBox.NnsTextBox.NnsErrValueSh = False
            ' プログラムは exe の横の INI を読む（dotnet test では テストホストのフォルダー）
            My.Computer.FileSystem.CopyDirectory(TestDb.OutDir & "/INI", mstrIni, True)
            ' 設定の担当者を未登録の 99 にする：起動時に担当者参照が開き、選んだ 1 になる
            Dim strIni = mstrIni & "/WELVOLOR_MATE.xml"
            IO.File.WriteAllText(strIni, IO.File.ReadAllText(strIni).Replace(">000001<", ">000099<"))
            ' The answer is armed before the form is created, since the staff lookup opens during
            ' startup and blocks until a row is picked.
            TestUi.subAnswer(Sub(f)
                                 strStart = f.Text
                                 subPick(f, "CD", 1)
                             End Sub)
            frm = New mFrmH1218NI
            frm.Show()
            ' Gives startup, including the lookup, time to finish before the first test.
            TestUi.subPump(1500)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not frm.IsDisposed Then frm.Close()
            ' If the folder existed before, only the settings file is restored from the output
            ' folder; otherwise the whole copied folder is removed.
            If mblnHad Then IO.File.Copy(TestDb.OutDir & "/INI/WELVOLOR_MATE.xml", mstrIni & "/WELVOLOR_MATE.xml", True) Else IO.Directory.Delete(mstrIni, True)
        End Sub
    End Class

    Private frm As mFrmH1218NI
    Private mscr As Screen

    ''' <summary>
    ''' xUnit hands every test the same Screen instance, so frm is always the one form made there.
    ''' </summary>
    Public Sub New(ByVal scr As Screen)
        mscr = scr
        frm = scr.frm
    End Sub

    ' 一覧（dgvBody）の strCol が objValue の行を選んで設定（cmdSelect）
    Private Shared Sub subPick(ByVal f As Form, ByVal strCol As String, ByVal objValue As Object)
        Dim dgv = CType(TestUi.fncFind(f, "dgvBody"), DataGridView)
        ' Cells are compared as strings, so an Integer, Long or String value matches. For example,
        ' 4900000000047L and a cell holding 4900000000047 both give '4900000000047'.
        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(strCol).Value) = CStr(objValue)).Cells(strCol)
        TestUi.subClick(f, "cmdSelect")
    End Sub

    ' F キー（13～24 は Shift を押したまま）
    Private Sub subKey(ByVal intKey As Integer)
        ' Keys 13 to 24 are pressed as the key 12 lower while the Shift set is shown, e.g. 22
        ' becomes key 10 on the Shift set (Shift+F10). The plain set is shown again afterwards, so
        ' the next call starts from it.
        If intKey > 12 Then frm.CntFP.cntsubFP_Disp(2)
        frm.CntFP.cntFkey_Down_Chk(If(intKey > 12, intKey - 12, intKey))
        If intKey > 12 Then frm.CntFP.cntsubFP_Disp(1)
        TestUi.subPump(300)
    End Sub

    Private Function Box(ByVal strName As String) As TextBox
        Return CType(TestUi.fncFind(frm, strName), TextBox)
    End Function

    ' ボックスに入力して次へ抜ける（Leave / LostFocus の処理が動く）
    Private Sub subType(ByVal strName As String, ByVal strText As String)
        ' Focusing first lets the box's entry handling run. Moving on to the next control then
        ' runs Leave and LostFocus, and the pumps let those handlers and any message box finish.
        Dim txt = Box(strName)
        txt.Focus()
        TestUi.subPump(100)
        txt.Text = strText
        frm.SelectNextControl(txt, True, True, True, True)
        TestUi.subPump(400)
    End Sub

    ' 次の MsgBox に OK で答え、その文言を返す箱
    Private Function fncOK() As String()
        ' The array is filled only when the box appears, so callers arm it before the step that
        ' shows the message and read str(0) afterwards.
        Dim str(0) As String
        TestUi.subAnswerClick("OK", str)
        Return str
    End Function

    ' コントロールにキーのメッセージを送る（人がキーを押した時と同じ経路：フォームの KeyPreview も通る）
    Private Sub subKeyMsg(ByVal ctl As Control, ByVal key As Keys)
        ' &H100 is WM_KEYDOWN, with the key code in wParam. Only plain keys fit here, since a Keys
        ' value with modifier bits is not a key code.
        Dim m = Message.Create(ctl.Handle, &H100, New IntPtr(CInt(key)), IntPtr.Zero)
        ctl.WindowTarget.OnMessage(m)
        TestUi.subPump(300)
    End Sub

    ' 明細の行 intRow の JAN に入力し Enter（次のセルへ）
    Private Sub subJAN(ByVal intRow As Integer, ByVal strJAN As String)
        Dim dgv As DataGridView = frm.mrsSYOHN
        dgv.Focus()
        ' The current cell is set before BeginEdit opens its editor. The text then goes into that
        ' editing control, and MoveToNextCell ends the edit so the entered code is checked.
        dgv.CurrentCell = dgv.Rows(intRow).Cells("JAN")
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = strJAN
        SelectionActions.MoveToNextCell.Execute(frm.mrsSYOHN)
        TestUi.subPump(400)
    End Sub

    Private Function fncCell(ByVal intRow As Integer, ByVal strCell As String) As String
        ' Empty cells read as "": the stub cell turns DBNull into Nothing, and Convert.ToString
        ' gives "" for Nothing.
        Return Convert.ToString(frm.mrsSYOHN(intRow, strCell).Value)
    End Function

    ' DELCHK をマウスで押す
    Private Sub subClickCell(ByVal intRow As Integer, ByVal strCell As String)
        Dim dgv As DataGridView = frm.mrsSYOHN
        ' GetCellDisplayRectangle is empty for a cell that is not on screen, so the row must be
        ' visible. lParam packs y into the high word and x into the low word: a cell at X 300 and
        ' Y 40, 20 by 22 in size, is clicked at (310, 51), i.e. 51 << 16 Or 310.
        Dim rc = dgv.GetCellDisplayRectangle(dgv.Columns(strCell).Index, intRow, False)
        Dim lp = New IntPtr((rc.Y + rc.Height \ 2) << 16 Or (rc.X + rc.Width \ 2))
        ' &H201 is WM_LBUTTONDOWN, with MK_LBUTTON in wParam, and &H202 is WM_LBUTTONUP; both are
        ' sent, so the grid sees a full click.
        Dim m = Message.Create(dgv.Handle, &H201, New IntPtr(1), lp)
        dgv.WindowTarget.OnMessage(m)
        m = Message.Create(dgv.Handle, &H202, IntPtr.Zero, lp)
        dgv.WindowTarget.OnMessage(m)
        TestUi.subPump(300)
    End Sub

    ' 既知の状態へ：サンプル DB、処理店舗、F3（中止）でフリー
    Private Sub subReset(Optional ByVal intStore As Integer = 1)
        ' Restores the sample data, the processing store and free mode, but the staff chosen in
        ' J02 stays in place for later tests.
        TestDb.Reset()
        ' 99999 gives the mode in which the store is typed in; J04 finds the store box enabled and
        ' empty.
        ModH1218NI_Main.gintIni処理店舗 = intStore
        subKey(3)
    End Sub

    Private Function fncSql(ByVal strSQL As String, ByVal ParamArray obj() As Object) As String
        ' Returns the scalar as text, so counts and joined values compare with string literals.
        Return Convert.ToString(TestDb.Scalar(strSQL, obj))
    End Function

    <Fact>
    Public Sub J01_起動で見出し_Fキー_項目配置_担当者確認()
        Assert.Equal("担当者", mscr.strStart.Trim().Substring(0, 3))
        ' Take(10) with index 2 removed: slot 2 holds the version, which the next test checks,
        ' leaving nine items.
        Assert.Equal({" ﾐｯｸｽﾏｯﾁﾏｽﾀｰ ﾒﾝﾃﾅﾝｽ ", "H1218NI", "店舗番号:", "1", "端末番号:", "1", "担当者:", "1", "山田太郎"}, frm.CntHP.mcntHP_NAME.Take(10).Where(Function(x, i) i <> 2))
        Dim btn = Function(i As Integer) TestUi.fncFind(frm.CntFP, "btnF" & i)
        Assert.Equal({"終了", "中止", "実行"}, {btn(1).Text, btn(3).Text, btn(12).Text})
        ' F12 (run) starts disabled; J05 finds it enabled once a number is accepted.
        Assert.False(btn(12).Enabled) : Assert.True(btn(6).Enabled)
        ' 画面定義の位置と名前
        Assert.Equal("ﾐｯｸｽﾏｯﾁ番号*:", frm.lblﾐｯｸｽﾏｯﾁ番号.Text)
        Assert.Equal({126, 161, 807, 172}, {Box("txtCD").Top, Box("txtCD").Left, Box("txt金額１").Left, Box("txt金額３").Top})
        Assert.Equal({"1", "本店"}, {Box("txtTENPO").Text, frm.lbl店舗名称.Text})
        ' Staff 1 is the one picked in the startup lookup.
        Assert.Equal(1L, ModH1218NI_Main.glngIni担当者)
    End Sub

    ' 見出しの版は本画面の製品版（アセンブリは 1.11。Mono の Control.ProductVersion はそれを読まず 1.0.0.0 を返す）
    <Fact>
    Public Sub J01_起動の見出しに版()
        Assert.Equal("Ver " & frm.ProductVersion, frm.CntHP.mcntHP_NAME(2))
        Assert.Equal(New Version(1, 11, 0, 0), GetType(H1218NI.mFrmH1218NI).Assembly.GetName().Version)
    End Sub

    ' Shift+F1 の担当者参照で 2 を選び、パスワード strPass を入れる。act はその後に開く画面への答え
    Private mintPass As Integer                 'パスワード画面が開いた回数
    ''' <summary>
    ''' Each answer is armed before the click that opens its window. The lookup's answer first arms
    ''' the password answer and then picks row 2. The password answer arms act, for the window that
    ''' follows the password, before pressing select.
    ''' </summary>
    Private Sub subStaff2(ByVal strPass As String, Optional ByVal act As Action(Of Form) = Nothing)
        TestUi.subAnswer(Sub(f)
                             TestUi.subAnswer(Sub(p)
                                                  mintPass += 1
                                                  If act IsNot Nothing Then TestUi.subAnswer(act)
                                                  TestUi.fncFind(p, "txtPassWord").Text = strPass
                                                  TestUi.subClick(p, "cmdSelect")
                                              End Sub)
                             subPick(f, "CD", 2)
                         End Sub)
    End Sub

    <Fact>
    Public Sub J02_Shift_F1で担当者変更_パスワード違いは断り参照からやり直す()
        subReset()
        ' 違うパスワード 99：断られ、参照がもう一度開く。また 2 を選びパスワード 1234（F1 で設定へ書くのは J14）
        Dim strMsg(0) As String
        ' After the refusal the lookup opens again, so its answer (staff 2, password 1234) is
        ' armed before OK is pressed.
        subStaff2("99", Sub(m)
                            strMsg(0) = TestUi.fncMsgText(m)
                            subStaff2("1234")
                            TestUi.subClick(m, "OK")
                        End Sub)
        ' 13 is Shift+F1.
        subKey(13)
        Assert.StartsWith("パスワードが違います", strMsg(0))
        Assert.Equal({"000002", "佐藤花子"}, {frm.CntHP.mcntHP_NAME(8), frm.CntHP.mcntHP_NAME(9)})
        ' Staff 2 has level 5. This staff stays for the later tests and is written to the settings
        ' in J14.
        Assert.Equal({2, 5}, {CInt(ModH1218NI_Main.glngIni担当者), ModH1218NI_Main.gintIni担当Level})
        ' 変えた後の Shift+F1 もパスワードを訊く
        mintPass = 0
        subStaff2("1234")
        subKey(13)
        Assert.Equal(1, mintPass)
    End Sub

    <Fact>
    Public Sub J03_F5からF8で処理区分の色と題_F3で初期化()
        subReset()
        ' Tuples of key, back colour and title: F6 is new, F7 change, F8 delete, and F5 free comes
        ' last, which leaves the screen in free mode with an empty title.
        For Each udt In {(6, gcolB新規, "[ 新規処理 ]"), (7, gcolB変更, "[ 変更処理 ]"), (8, gcolB削除, "[ 削除処理 ]"), (5, gcolBフリー, "")}
            subKey(udt.Item1)
            Assert.Equal(udt.Item2, frm.BackColor)
            Assert.Equal(udt.Item3, frm.lbl処理区分.Text)
        Next
        ' 番号 1 を表示（変更になる）してから F3：空の画面、フリー
        subType("txtCD", "1")
        Assert.Equal({"お茶よりどり", "[ 変更処理 ]"}, {Box("txtﾐｯｸｽﾏｯﾁ名").Text, frm.lbl処理区分.Text})
        subKey(3)
        ' F3 clears the boxes and the detail grid and enables the number box again.
        Assert.Equal({"", "", ""}, {Box("txtCD").Text, Box("txtﾐｯｸｽﾏｯﾁ名").Text, frm.lbl処理区分.Text})
        Assert.Equal(gcolBフリー, frm.BackColor)
        Assert.Equal(0, frm.mrsSYOHN.RowCount)
        Assert.True(Box("txtCD").Enabled)
    End Sub

    <Fact>
    Public Sub J04_全店舗では店舗を入力_未登録の表示_Homeで店舗参照()
        subReset(99999)
        Assert.True(Box("txtTENPO").Enabled)
        Assert.Equal("", Box("txtTENPO").Text)
        subType("txtTENPO", "2")
        Assert.Equal("駅前店", frm.lbl店舗名称.Text)
        subKey(3)
        ' Store 9 is not in the sample data.
        subType("txtTENPO", "9")
        Assert.Equal("店舗未登録", frm.lbl店舗名称.Text)
        ' 消して Home：店舗参照で 3 を選ぶ
        Dim lst As New List(Of String)
        TestUi.subAnswer(Sub(f)
                             lst.AddRange(CType(TestUi.fncFind(f, "dgvBody"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CD").Value)))
                             subPick(f, "CD", 3)
                         End Sub)
        ' Home in an empty store box opens the store lookup, whose answer is armed first; the list
        ' includes store 0.
        Box("txtTENPO").Text = ""
        Box("txtTENPO").Focus()
        subKeyMsg(Box("txtTENPO"), Keys.Home)
        Assert.Equal({"0", "1", "2", "3"}, lst)
        ' The box text goes through CInt, so any padding of the shown code does not matter.
        Assert.Equal({"3", "郊外店"}, {CInt(Box("txtTENPO").Text).ToString(), frm.lbl店舗名称.Text})
    End Sub

    <Fact>
    Public Sub J05_番号_未登録は新規_登録済は表示_区分や他店に合わない番号は断る()
        subReset()
        ' フリーで未登録の 5：新規、画面定義の初期値
        subType("txtCD", "5")
        Assert.Equal("[ 新規処理 ]", frm.lbl処理区分.Text)
        ' Defaults of a new entry: an empty name, a zero date and time, quantity 1 and amount 0.
        Assert.Equal({"", "0000/00/00", "00:00", "1", "0"}, {"txtﾐｯｸｽﾏｯﾁ名", "txt適用日付", "txt適用時間", "txt数量１", "txt金額１"}.Select(Function(n) Box(n).Text))
        ' After a number is accepted, the number box is disabled and F12 is enabled.
        Assert.False(Box("txtCD").Enabled)
        Assert.True(frm.CntFP.mcntFPintF_FUNC(12))
        ' フリーで登録済の 1：変更になり、内容と商品を出す
        subKey(3)
        subType("txtCD", "1")
        Assert.Equal("[ 変更処理 ]", frm.lbl処理区分.Text)
        Assert.Equal({"お茶よりどり", "2026/01/01", "2027/12/31", "23:59", "2", "200", "450"}, {"txtﾐｯｸｽﾏｯﾁ名", "txt適用日付", "txt適用戻日", "txt適用戻時間", "txt数量１", "txt金額１", "txt金額３"}.Select(Function(n) Box(n).Text))
        ' Number 1's three products are followed by one empty row for a new entry.
        Assert.Equal({"4900000000016", "4900000000023", "4900000000030", ""}, Enumerable.Range(0, frm.mrsSYOHN.RowCount).Select(Function(r) fncCell(r, "JAN")))
        ' 断られる番号はボックスが空になる
        For Each udt In {(6, 1, "1", "すでにミックスマッチ番号登録済みです。"), (7, 1, "9", "ミックスマッチ番号は未登録です。"), (5, 3, "1", "すでにﾐｯｸｽﾏｯﾁ番号 : 1 は他店で番号登録済みです。")}
            subReset(udt.Item2)
            subKey(udt.Item1)
            Dim str = fncOK()
            subType("txtCD", udt.Item3)
            Assert.Equal(udt.Item4, str(0))
            Assert.Equal("", Box("txtCD").Text)
        Next
        ' There are still four rows, as in the sample data, so no refused number was written.
        Assert.Equal("4", fncSql("SELECT COUNT(*) FROM M_MIXMT"))
    End Sub

    ' 規則：番号の商品一覧が読めない時は知らせ、前に出した番号の商品を出さない
    <Fact>
    Public Sub J05_1_商品一覧が読めない時は前の番号の商品を出さない()
        subReset()
        subType("txtCD", "1")
        subKey(3)
        ' Renaming M_BUMON makes the product query fail; the Finally block renames it back so
        ' later tests can read products.
        TestDb.Scalar("ALTER TABLE M_BUMON RENAME TO M_BUMON_X")
        Try
            ' Number 1 was shown and cleared first, so its products would appear if the failed
            ' read kept the previous rows.
            Dim str = fncOK()
            subType("txtCD", "2")
            Assert.Equal("商品の読込みに失敗しました。", str(0))
            Assert.DoesNotContain("4900000000016", Enumerable.Range(0, frm.mrsSYOHN.RowCount).Select(Function(r) fncCell(r, "JAN")))
        Finally
            TestDb.Scalar("ALTER TABLE M_BUMON_X RENAME TO M_BUMON")
        End Try
    End Sub

    ' 新しい番号 7 を始め、最後の金額から抜けて明細の空行を作る
    Private Sub subNew(ByVal strCD As String)
        subType("txtCD", strCD)
        ' Focusing the last amount and then leaving it forward adds the first empty detail row;
        ' J06 finds one row.
        Box("txt金額３").Focus()
        TestUi.subPump(100)
        frm.SelectNextControl(Box("txt金額３"), True, True, True, True)
        TestUi.subPump(300)
    End Sub

    <Fact>
    Public Sub J06_明細のJAN_税の表示で売価_重複未登録実施中は断る_Homeで商品参照_削除チェック()
        subReset()
        subNew("7")
        Assert.Equal(1, frm.mrsSYOHN.RowCount)
        ' Home：商品参照で台所用洗剤（非課税：税抜の売価）
        TestUi.subAnswer(Sub(f) subPick(f, "CD", 4900000000047L))
        Dim dgv As DataGridView = frm.mrsSYOHN
        dgv.Focus()
        dgv.CurrentCell = dgv.Rows(0).Cells("JAN")
        dgv.BeginEdit(True)
        subKeyMsg(dgv.EditingControl, Keys.Home)
        Assert.Equal({"4900000000047", "台所用洗剤", "20", "150", "258"}, {"JAN", "SYOHNNM", "BUMON", "DKINS", "UKINS"}.Select(Function(c) fncCell(0, c)))
        ' 終了した番号 3 の商品は使える（外税：税込の売価）
        subJAN(1, "4900000000061")
        Assert.Equal({"ボールペン", "55", "110"}, {"SYOHNNM", "DKINS", "UKINS"}.Select(Function(c) fncCell(1, c)))
        Assert.Equal(3, frm.mrsSYOHN.RowCount)
        ' Tuples of row, code, message and expected row count. They cover a code already in row 0,
        ' a code that mix match 2 uses, and an unknown code typed over row 1.
        For Each udt In {(2, "4900000000047", "商品コード4900000000047が重複しています。", 3), (2, "4900000000078", "すでに、ﾐｯｸｽﾏｯﾁ番号 : 2 にて使用されています。", 3), (1, "4900000000099", "入力された商品コードは存在しません。", 2)}
            Dim str = fncOK()
            subJAN(udt.Item1, udt.Item2)
            Assert.Equal(udt.Item3, str(0).Trim())
            ' If a refused code leaves the cell in edit mode, the cell is blanked. The expected
            ' counts are taken after that, so the unknown code in row 1 ends with two rows.
            If frm.mrsSYOHN.RowCount > udt.Item1 AndAlso dgv.IsCurrentCellInEditMode Then subJAN(udt.Item1, "")
            Assert.Equal(udt.Item4, frm.mrsSYOHN.RowCount)
        Next
        ' 変更では DELCHK を押すたびに切り替わり、削除では切り替わらない
        For Each intMode In {7, 8}
            subKey(3)
            subKey(intMode)
            subType("txtCD", "1")
            subClickCell(1, "DELCHK")
            Assert.True(CBool(frm.mrsSYOHN(1, "DELCHK").Value))
            subClickCell(1, "DELCHK")
            Assert.Equal(intMode = 8, CBool(frm.mrsSYOHN(1, "DELCHK").Value))
        Next
    End Sub

    <Fact>
    Public Sub J07_F10商品選択で選んだ商品を一度ずつ足す()
        subReset()
        ' Number 1 already lists 4900000000016, so checking it again in the dialog does not add it
        ' a second time.
        subType("txtCD", "1")
        TestUi.subAnswer(Sub(f)
                             Dim dgv = CType(TestUi.fncFind(f, "dgvBody"), DataGridView)
                             For Each r As DataGridViewRow In dgv.Rows
                                 If {"4900000000016", "4900000000047", "4900000000054"}.Contains(CStr(r.Cells("CD").Value)) Then r.Cells("SEL").Value = True
                             Next
                             TestUi.subClick(f, "cmdSelect")
                         End Sub)
        subKey(10)
        Assert.Equal({"4900000000016", "4900000000023", "4900000000030", "4900000000047", "4900000000054", ""}, Enumerable.Range(0, frm.mrsSYOHN.RowCount).Select(Function(r) fncCell(r, "JAN")))
        Assert.Equal({"歯ブラシ", "80", "150"}, {"SYOHNNM", "DKINS", "UKINS"}.Select(Function(c) fncCell(4, c)))
    End Sub

    ' 規則：空の最終行で断られたコードは打ち直せ、行は消えない。続く F10 も全商品と空行を残す
    <Fact>
    Public Sub J07_1_空の最終行で断られても行は残り_打ち直しとF10で全商品()
        subReset()
        subNew("7")
        subJAN(0, "4900000000047")
        ' Rows 0 and 1 take valid codes. The next line arms OK for the refusal of the unknown code
        ' in the empty row 2, and that row is then retyped with a valid code.
        subJAN(1, "4900000000085")
        fncOK()
        subJAN(2, "4900000000999")
        subJAN(2, "4900000000061")
        TestUi.subAnswer(Sub(f)
                             CType(TestUi.fncFind(f, "dgvBody"), DataGridView).Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("CD").Value) = "4900000000054").Cells("SEL").Value = True
                             TestUi.subClick(f, "cmdSelect")
                         End Sub)
        ' F10 adds the checked 4900000000054 after the retyped row and keeps one empty row at the
        ' end.
        subKey(10)
        Assert.Equal({"4900000000047", "4900000000085", "4900000000061", "4900000000054", ""}, Enumerable.Range(0, frm.mrsSYOHN.RowCount).Select(Function(r) fncCell(r, "JAN")))
    End Sub

    <Fact>
    Public Sub J08_Shift_F10でCSV取込_題の行は飛ばし誤りは行番号付きで一覧()
        subReset()
        subType("txtCD", "1")
        Dim strFile = "/tmp/FormTests_in.csv"
        IO.File.WriteAllLines(strFile, {"JAN,名称", "4900000000047", "abc", "4900000000016", "4900000000099", "4900000000047"}, Text.Encoding.GetEncoding("Shift_JIS"))
        Dim lst As New List(Of String)
        TestUi.subAnswer(Sub(d)
                             ' In the open dialog, the file name goes into the editable combo box.
                             ' The answer for the error list is armed before Open, since that
                             ' window opens from it.
                             TestUi.fncFindAll(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                             TestUi.subAnswer(Sub(f)
                                                  For Each r As DataGridViewRow In TestUi.fncFindAll(f).OfType(Of DataGridView)().First().Rows
                                                      lst.Add(r.Cells(0).Value & " " & r.Cells(1).Value)
                                                  Next
                                                  TestUi.subClick(f, "戻る")
                                              End Sub)
                             TestUi.subClick(d, "Open")
                         End Sub)
        ' 22 is Shift+F10; only the one new code is added, before the empty row.
        subKey(22)
        Assert.Equal({"4900000000016", "4900000000023", "4900000000030", "4900000000047", ""}, Enumerable.Range(0, frm.mrsSYOHN.RowCount).Select(Function(r) fncCell(r, "JAN")))
        Assert.Equal({"3 無効なデータ(abc)", "4 重複(4900000000016)", "5 マスタ未登録(4900000000099)", "6 重複(4900000000047)"}, lst)
    End Sub

    <Fact>
    Public Sub J09_F11検索で選んだ番号を表示()
        subReset()
        ' F11 opens the search list, and picking 2 loads that number in change mode.
        TestUi.subAnswer(Sub(f) subPick(f, "CD", 2))
        subKey(11)
        Assert.Equal({"2", "お菓子まとめ買い", "[ 変更処理 ]"}, {Box("txtCD").Text, Box("txtﾐｯｸｽﾏｯﾁ名").Text, frm.lbl処理区分.Text})
        Assert.Equal("4900000000078", fncCell(0, "JAN"))
    End Sub

    ' 番号 strCD の内容を入れる（開始 2026/12/01 09:00、終了 2026/12/31 21:00、2 個 300 円）
    Private Sub subFill(ByVal strName As String)
        ' Pairs of box and text, typed as digits only; the boxes add the formatting.
        For Each udt In {("txtﾐｯｸｽﾏｯﾁ名", strName), ("txt適用日付", "20261201"), ("txt適用時間", "0900"), ("txt適用戻日", "20261231"), ("txt適用戻時間", "2100"), ("txt数量１", "2"), ("txt金額１", "300")}
            subType(udt.Item1, udt.Item2)
        Next
    End Sub

    ' F12 の確認（はい）
    Private Sub subRun()
        ' The 'yes' answer is armed before F12, since the confirmation blocks.
        TestUi.subAnswerClick("はい")
        subKey(12)
    End Sub

    ' F12 の確認（はい）の後の MsgBox に OK で答え、その文言を返す
    Private Function fncRunMsg() As String
        Dim str(0) As String
        ' The confirmation's answer arms OK for the message that follows and then presses yes, so
        ' the returned text is that message.
        TestUi.subAnswer(Sub(m)
                             TestUi.subAnswerClick("OK", str)
                             TestUi.subClick(m, "はい")
                         End Sub)
        subKey(12)
        Return str(0)
    End Function

    <Fact>
    Public Sub J10_F12一店舗で新規_変更_削除()
        subReset()
        ' 新規 5：2 商品
        subNew("5")
        subFill("テスト")
        subJAN(0, "4900000000047")
        subJAN(1, "4900000000054")
        subRun()
        Assert.Equal("ミックスマッチコード : 5 を新規登録しました。", frm.CntFP.mcntFPstrMsg)
        Assert.Equal({"", "0"}, {Box("txtCD").Text, CStr(frm.mrsSYOHN.RowCount)})
        ' Times are stored as hhmmss integers. 09:00 gives 90000, with no leading zero, and 21:00
        ' gives 210059, the last second of that minute. TANTO 2 is the staff chosen in J02.
        Assert.Equal("テスト,20261201,90000,20261231,210059,2,300,2", fncSql("SELECT NM||','||STRDATE||','||STRTIME||','||ENDDATE||','||ENDTIME||','||KOSU1||','||KIN1||','||TANTO FROM M_MIXMT WHERE TENPO=1 AND CD=5"))
        Assert.Equal("2", fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE TENPO=1 AND MIX=5"))
        Assert.Equal("1", fncSql("SELECT COUNT(*) FROM S_MIXMT WHERE TENPO=1 AND CD=5"))
        Assert.Equal("1", fncSql("SELECT COUNT(*) FROM S_SYOHN WHERE TENPO=1 AND CD=4900000000054"))
        ' The log line pads the store to five digits and the number to three, e.g. store 1 as
        ' 00001 and number 5 as 005.
        Assert.Contains("H1218NI,店舗コード:00001,ﾐｯｸｽﾏｯﾁコード:005,商品件数:2", IO.File.ReadAllText("/tmp/WELVOLOR_MATE.log"))
        ' 変更 1：緑茶にチェック（外れる）、金額を 220 に
        subType("txtCD", "1")
        subClickCell(0, "DELCHK")
        subType("txt金額１", "220")
        subRun()
        Assert.Equal("ミックスマッチコード : 1 を変更登録しました。", frm.CntFP.mcntFPstrMsg)
        Assert.Equal("220", fncSql("SELECT KIN1 FROM M_MIXMT WHERE TENPO=1 AND CD=1"))
        ' The marked product gets MIX 0, while the other two keep 1.
        Assert.Equal("0,1,1", fncSql("SELECT STRING_AGG(MIX::TEXT, ',' ORDER BY CD) FROM M_SYOHN WHERE TENPO=1 AND CD IN (4900000000016, 4900000000023, 4900000000030)"))
        ' 削除 2
        subKey(8)
        subType("txtCD", "2")
        subRun()
        Assert.Equal("ミックスマッチコード : 2 を削除しました。", frm.CntFP.mcntFPstrMsg)
        ' Deleting removes the mix match and sets MIX to 0 for its product 4900000000078;
        ' afterwards one S_MIXMT row exists for number 2.
        Assert.Equal({"0", "0"}, {fncSql("SELECT COUNT(*) FROM M_MIXMT WHERE TENPO=1 AND CD=2"), fncSql("SELECT MIX FROM M_SYOHN WHERE TENPO=1 AND CD=4900000000078")})
        Assert.Equal("1", fncSql("SELECT COUNT(*) FROM S_MIXMT WHERE TENPO=1 AND CD=2"))
    End Sub

    <Fact>
    Public Sub J11_F12全店舗で配信店舗_売価の違い_全店へ書く_商品なしの変更は削除()
        subReset(99999)
        ' In this mode the store is typed in first.
        subType("txtTENPO", "1")
        subNew("6")
        subFill("全店")
        subJAN(0, "4900000000085")
        subJAN(1, "4900000000054")
        Dim lst As New List(Of String)
        ' 次の確認（はい）の後に開く画面に act で答える
        Dim subYesThen = Sub(act As Action(Of Form))
                             TestUi.subAnswer(Sub(m)
                                                  TestUi.subAnswer(Sub(f) act(f))
                                                  TestUi.subClick(m, "はい")
                                              End Sub)
                         End Sub
        ' In the delivery-store dialog, clearing all and then setting leads to a report that no
        ' store is chosen. With all selected, store 2's price differs, so the price window opens.
        ' It is answered once with back and once with continue, which writes.
        subYesThen(Sub(d)
                             ' 全解除：選ばれていないと断る
                             TestUi.subClick(d, "全解除")
                             subYesThen(Sub(m)
                                            lst.Add(TestUi.fncMsgText(m))
                                            TestUi.subClick(m, "OK")
                                        End Sub)
                             TestUi.subClick(d, "設定")
                             ' 全選択：店舗 2 のガムの売価が違う。戻る、もう一度で続行
                             TestUi.subClick(d, "全選択")
                             ' Each round arms the price window's answer before 設定 is pressed in
                             ' the dialog.
                             For Each strBtn In {"戻る", "続行"}
                                 subYesThen(Sub(e)
                                                lst.Add(TestUi.fncFind(e, "lbltenpoB").Text & " " & TestUi.fncFind(e, "lblKinB").Text)
                                                TestUi.subClick(e, strBtn)
                                            End Sub)
                                 TestUi.subClick(d, "設定")
                             Next
                         End Sub)
        subKey(12)
        Assert.Equal({"配信店舗が選択されていません。", "2 110", "2 110"}, lst)
        Assert.Equal("ミックスマッチコード : 6 を新規登録しました。", frm.CntFP.mcntFPstrMsg)
        ' The mix match is written for every store from 0 to 3.
        Assert.Equal("0,1,2,3", fncSql("SELECT STRING_AGG(TENPO::TEXT, ',' ORDER BY TENPO) FROM M_MIXMT WHERE CD=6"))
        Assert.Equal("4", fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE MIX=6"))
        ' 変更で両方にチェック：商品なしは削除として扱う
        subType("txtTENPO", "1")
        subType("txtCD", "6")
        ' Marking both products leaves none, so after the message the change becomes a delete.
        subClickCell(0, "DELCHK")
        subClickCell(1, "DELCHK")
        subYesThen(Sub(m)
                       lst.Add(TestUi.fncMsgText(m))
                       TestUi.subClick(m, "OK")
                   End Sub)
        subKey(12)
        Assert.Equal("商品登録なきため削除として扱います。", lst.Last())
        Assert.Equal("ミックスマッチコード : 6 を削除しました。", frm.CntFP.mcntFPstrMsg)
        Assert.Equal({"0", "0"}, {fncSql("SELECT COUNT(*) FROM M_MIXMT WHERE CD=6"), fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE MIX=6")})
        ' 違う売価は比べた税込で出す：店舗 2 の緑茶（税込 107、税抜 98）
        subType("txtTENPO", "1")
        subType("txtCD", "1")
        ' Opens the dialog for number 1 and backs out at both levels, so nothing is written; only
        ' the price that is shown gets checked.
        subYesThen(Sub(d)
                       subYesThen(Sub(e)
                                      lst.Add(TestUi.fncFind(e, "lbltenpoB").Text & " " & TestUi.fncFind(e, "lblKinB").Text)
                                      TestUi.subClick(e, "戻る")
                                  End Sub)
                       TestUi.subClick(d, "設定")
                       TestUi.subClick(d, "戻る")
                   End Sub)
        subKey(12)
        Assert.Equal("2 107", lst.Last())
    End Sub

    ' 規則：配信店舗画面は開くと全店に印が見え、全解除（F6）の後に印を付けた店舗だけを配信先にする
    <Fact>
    Public Sub J11_1_配信店舗は開くと全店に印_全解除と印一つでその店舗だけ()
        subReset(99999)
        subType("txtTENPO", "1")
        subNew("6")
        subFill("全店")
        subJAN(0, "4900000000054")
        Dim lst As New List(Of Object)
        TestUi.subAnswer(Sub(m)
                             TestUi.subAnswer(Sub(d)
                                                  Dim dgv = CType(TestUi.fncFind(d, "dgvBody"), DataGridView)
                                                  ' The SEL values are recorded before any key is
                                                  ' sent, so they show the marks as the screen opened.
                                                  lst.AddRange(dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("SEL").FormattedValue))
                                                  ' F6 clears all marks. The row at index 2 is store
                                                  ' 2, because the rows start at store 0, and Space
                                                  ' then marks it.
                                                  subKeyMsg(dgv, Keys.F6)
                                                  dgv.CurrentCell = dgv.Rows(2).Cells("SEL")
                                                  subKeyMsg(dgv, Keys.Space)
                                                  ' &H101 is WM_KEYUP; the check box cell toggles when
                                                  ' Space is released, so key down alone would not
                                                  ' change it.
                                                  dgv.WindowTarget.OnMessage(Message.Create(dgv.Handle, &H101, New IntPtr(CInt(Keys.Space)), IntPtr.Zero))
                                                  ' Moving down commits the edited mark before 設定 is
                                                  ' pressed.
                                                  subKeyMsg(dgv, Keys.Down)
                                                  TestUi.subAnswerClick("はい")
                                                  TestUi.subClick(d, "設定")
                                              End Sub)
                             TestUi.subClick(m, "はい")
                         End Sub)
        subKey(12)
        Assert.Equal(New Object() {True, True, True, True}, lst)   '印は Boolean の True（Mono は整数 1 を印なしに描く）
        ' Skip(1) leaves out index 0; the remaining entries hold store 2 only.
        Assert.Equal({2}, ModH1218NI_Main.gudtT_CD.Skip(1))
    End Sub

    ' 規則：全店舗の F12 が書込みの途中で失敗（画面の値が数にならない）すると全て戻し、次の F12 は書ける
    <Fact>
    Public Sub J11_2_全店舗のF12の途中の失敗は全て戻し_次のF12は書ける()
        subReset(99999)
        ' In the first pass, an empty 金額２ is not a number, so the write fails part way and is
        ' undone: the message appears and no MIX 6 rows remain. In the second pass, 0 is written
        ' with no message.
        For Each strKin In {"", "0"}
            subType("txtTENPO", "1")
            subNew("6")
            subFill("全店")
            subType("txt金額２", strKin)
            subJAN(0, "4900000000054")
            Dim str(0) As String
            Dim tmr As Timer = Nothing
            TestUi.subAnswer(Sub(m)
                                 TestUi.subAnswer(Sub(d)
                                                      TestUi.subAnswerClick("はい")
                                                      TestUi.subClick(d, "設定")
                                                      ' The OK timer is armed after 設定. If no message
                                                      ' appears, str(0) stays Nothing, and the timer is
                                                      ' disposed after F12 so it cannot answer a later
                                                      ' box.
                                                      tmr = TestUi.subAnswerClick("OK", str)
                                                  End Sub)
                                 TestUi.subClick(m, "はい")
                             End Sub)
            subKey(12)
            tmr.Dispose()
            Assert.Equal({If(strKin = "", "ミックスマッチコード : 6 の登録(削除)に失敗しました。", Nothing), If(strKin = "", "0", "2")}, {str(0), fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE MIX=6")})
        Next
    End Sub

    <Fact>
    Public Sub J12_F9出力で店舗のミックスマッチをCSVへ()
        subReset()
        ' A fixed path, deleted first so that only this run's output is read.
        Dim strFile = "/tmp/FormTests_out.csv"
        IO.File.Delete(strFile)
        ' The output dialog searches with its initial range, saves through the save dialog and
        ' then closes.
        TestUi.subAnswer(Sub(f)
                             TestUi.subClick(f, "cmdSearch")
                             TestUi.subAnswerSave(strFile)
                             TestUi.subClick(f, "cmdOut")
                             TestUi.subClick(f, "cmdExit")
                         End Sub)
        subKey(9)
        Dim str = IO.File.ReadAllLines(strFile, Text.Encoding.GetEncoding("Shift_JIS"))
        ' The file holds a header and the three mix matches of store 1, numbers 1 to 3.
        Assert.Equal(4, str.Length)
        Assert.StartsWith("1,1,お茶よりどり,", str(1))
        Assert.StartsWith("1,3,文具セール,", str(3))
    End Sub

    <Fact>
    Public Sub J13_Shift_F5設定で処理店舗と開始モード()
        subReset()
        Dim str(0) As String
        TestUi.subAnswer(Sub(f)
                             ' The first TextBox of the settings dialog takes the store. 9 is
                             ' refused with a message, then 2 with the 新規 start mode is accepted.
                             Dim txt = TestUi.fncFindAll(f).OfType(Of TextBox)().First()
                             txt.Text = "9"
                             TestUi.subAnswerClick("OK", str)
                             TestUi.subClick(f, "設定")
                             txt.Text = "2"
                             TestUi.fncFindAll(f).OfType(Of RadioButton)().First(Function(r) r.Text = "新規").Checked = True
                             TestUi.subClick(f, "設定")
                         End Sub)
        subKey(17)
        Assert.Equal("店舗未登録です。", str(0))
        ' Both the globals and the settings object are updated, to store 2 and start mode 1.
        Assert.Equal({2, 1}, {ModH1218NI_Main.gintIni処理店舗, ModH1218NI_Main.gintIniメンテMode})
        Assert.Equal({"2", "1"}, {ModH1218NI_Main.gobjCommDB.Xml初期設定.Xml処理店舗, ModH1218NI_Main.gobjCommDB.Xml初期設定.XmlメンテMode})
        ' F3 で新規から、店舗 2
        subKey(3)
        Assert.Equal({"[ 新規処理 ]", "2", "駅前店"}, {frm.lbl処理区分.Text, Box("txtTENPO").Text, frm.lbl店舗名称.Text})
        ' Start mode is set back to 0, so the screens that follow start in free mode.
        ModH1218NI_Main.gintIniメンテMode = 0
    End Sub

    ''' <summary>
    ''' This test sorts last by name, so closing the form ends the run; any test sorting after it
    ''' would find the form disposed.
    ''' </summary>
    <Fact>
    Public Sub J14_F1終了で担当者とCSVの場所を設定へ書き_DBを閉じる()
        subReset()
        ' The connection is kept before F1 so that its state can be checked after the form is
        ' gone.
        Dim cnn = ModH1218NI_Main.gcnnMate
        ModH1218NI_Main.gstrIniCSV_WRITE_PATHLast = "/tmp/FormTests"
        subKey(1)
        Assert.True(frm.IsDisposed)
        Assert.Equal(ConnectionState.Closed, cnn.State)
        Dim strIni = IO.File.ReadAllText(Application.StartupPath & "/INI/WELVOLOR_MATE.xml")
        ' Staff 2 and level 5 come from J02, and the CSV path comes from the global set above.
        For Each strTag In {"<Xml担当者>000002<", "<Xml担当Level>5<", "<XmlCSV_WRITE_PATHLast>/tmp/FormTests<"}
            Assert.Contains(strTag, strIni)
        Next
    End Sub

    ' 規則：誤った日付を持つ間の F12 はフォーカスを動かすだけ。確認に「いいえ」でも書かず画面はそのまま
    <Fact>
    Public Sub J10_1_F12は誤った入力の間は書かず_いいえでも書かない()
        subReset()
        subNew("8")
        Dim str = fncOK()
        ' 20261332 names month 13, so the date box refuses it.
        subType("txt適用日付", "20261332")
        Assert.Equal("入力は 日付 です。", str(0))
        ' F12 はボックスから抜けるだけ：もう一度知らせる
        str = fncOK()
        ' While the error is still open, F12 only leaves the box, and the same message appears
        ' again with no confirmation.
        subKey(12)
        Assert.Equal("入力は 日付 です。", str(0))
        subType("txt適用日付", "20261201")
        ' Answering 'no' to the confirmation writes nothing and leaves number 8 on the screen; F3
        ' then clears it for the next test.
        TestUi.subAnswerClick("いいえ")
        subKey(12)
        Assert.Equal({"8", "0"}, {Box("txtCD").Text, fncSql("SELECT COUNT(*) FROM M_MIXMT WHERE CD=8")})
        subKey(3)
    End Sub

    ' 規則：一店舗の F12 が途中で失敗（ミックスマッチ行が書けない・画面の値が数にならない）すると全て戻し、次の F12 は書ける
    <Fact>
    Public Sub J10_2_F12の途中の失敗は全て戻し_次のF12は書ける()
        subReset()
        ' A CHECK constraint makes writing the name NG fail; the Finally block drops it.
        TestDb.Scalar("ALTER TABLE M_MIXMT ADD CONSTRAINT NG_NM CHECK (NM <> 'NG')")
        Try
            subNew("5")
            subFill("NG")
            subJAN(0, "4900000000047")
            Assert.Equal("ミックスマッチコード : 5 の登録(削除)に失敗しました。", fncRunMsg())
            ' 変更 1：緑茶にチェック（外れる）、名前が書けない
            subType("txtCD", "1")
            subClickCell(0, "DELCHK")
            subType("txtﾐｯｸｽﾏｯﾁ名", "NG")
            Assert.Equal("ミックスマッチコード : 1 の登録(削除)に失敗しました。", fncRunMsg())
        Finally
            TestDb.Scalar("ALTER TABLE M_MIXMT DROP CONSTRAINT NG_NM")
        End Try
        ' After both failures nothing remains: there are no MIX 5 rows, number 1's three products
        ' are still at MIX 1, and S_SYOHN is empty.
        Assert.Equal({"0", "1,1,1", "0"}, {fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE MIX=5"), fncSql("SELECT STRING_AGG(MIX::TEXT, ',' ORDER BY CD) FROM M_SYOHN WHERE TENPO=1 AND MIX=1"), fncSql("SELECT COUNT(*) FROM S_SYOHN")})
        ' 金額２を空に：数にならない
        subNew("5")
        subFill("テスト")
        ' An empty 金額２ is not a number, so this write also fails and is undone.
        subType("txt金額２", "")
        subJAN(0, "4900000000047")
        Assert.Equal("ミックスマッチコード : 5 の登録(削除)に失敗しました。", fncRunMsg())
        Assert.Equal("0", fncSql("SELECT COUNT(*) FROM M_SYOHN WHERE MIX=5"))
        subNew("5")
        subFill("テスト")
        subJAN(0, "4900000000047")
        ' The same entry, with the amount left as filled, is then written, which shows that the
        ' connection still works after the failures.
        subRun()
        Assert.Equal("ミックスマッチコード : 5 を新規登録しました。", frm.CntFP.mcntFPstrMsg)
    End Sub

End Class
