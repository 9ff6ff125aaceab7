' clsMIXMT / clsSYOHN / clsSYOHN配列：画面と同じ呼び方でサンプル DB に対して
Public Class MixSyohnTests

    ''' <summary>
    ''' The connection object is shared by both business objects below, so a transaction begun on it
    ''' through fncTrn covers writes from either one.
    ''' </summary>
    Private mobjDB As clsCommDB.mclsCommDB
    Private mobjMix As clsMIXMT.mclsMIXMT
    Private mobjSyohn As clsSYOHN.mclsSYOHN

    Public Sub New()
        ' xUnit makes a new instance for each test, so every test starts from freshly reset sample
        ' data and tests cannot see each other's commits.
        TestDb.Reset()
        mobjDB = TestDb.NewCommDB()
        mobjMix = New clsMIXMT.mclsMIXMT With {.mcnnMate = mobjDB.mcnnMate, .mobjcommDB = mobjDB}
        mobjSyohn = New clsSYOHN.mclsSYOHN With {.mcnnMate = mobjDB.mcnnMate, .mobjcommDB = mobjDB, .mintKaisya = 1}
    End Sub

    ''' <summary>
    ''' Returns the raw scalar as Object, so Assert.Equal compares types as well as values: COUNT
    ''' results are expected as Long (0L), while plain column values are expected as Integer.
    ''' </summary>
    Private Function Q(ByVal strSQL As String, ByVal ParamArray obj() As Object) As Object
        Return TestDb.Scalar(strSQL, obj)
    End Function

    ''' <summary>
    ''' Begins one transaction and gives it to both objects; the caller must commit or roll it back,
    ''' because nothing here ends it.
    ''' </summary>
    Private Function fncTrn() As Oracle.DataAccess.Client.OracleTransaction
        Dim trn = mobjDB.mcnnMate.BeginTransaction()
        mobjMix.mtrnOracle = trn
        mobjSyohn.mtrnOracle = trn
        Return trn
    End Function

    ' 画面の SubMix_Data_Get と同じ：クリア、キー、有効な項目だけ設定
    Private Sub subSet(ByVal intTenpo As Integer, ByVal intCD As Integer, ByVal ParamArray int有効() As Integer)
        ' Each index in int有効 sets that slot of the 51-element flag array (indices 0 to 50), and
        ' only flagged fields go into the generated SQL; an index above 50 would throw.
        With mobjMix
            .subミックスマッチ_Clear_All()
            .mlngTANTO = 2
            .mbln有効 = New Boolean(50) {}
            For Each i In int有効 : .mbln有効(i) = True : Next
            .mudtMIXMT(0).mintKAISYA = 1 : .mudtMIXMT(0).mintTENPO = intTenpo : .mudtMIXMT(0).mintCD = intCD
            .mudtMIXMT(0).mstrNM = "新セット" : .mudtMIXMT(0).mintSTRDATE = 20270101 : .mudtMIXMT(0).mintENDDATE = 20270228
            .mudtMIXMT(0).mintKOSU1 = 2 : .mudtMIXMT(0).mintKIN1 = 300 : .mudtMIXMT(0).mintKOSU2 = 4
            .mudtMIXMT(0).mintTNMTNO = 1 : .mudtMIXMT(0).mstrPGMID = "H1218NI"
            ' The key is set both on the record and on the object itself, because the check, send
            ' and delete routines below read the object-level key.
            .mintKAISYA = 1 : .mintTENPO = intTenpo : .mintCD = intCD
        End With
    End Sub

    <Fact>
    Public Sub ミックスマッチ読込と他店の番号数()
        With mobjMix
            .mudtMIXMT(0).mintKAISYA = 1 : .mudtMIXMT(0).mintTENPO = 1 : .mudtMIXMT(0).mintCD = 2
            Assert.True(.fncミックスマッチ_get())
            Assert.Equal("お菓子まとめ買い", .mudtMIXMT(0).mstrNM)
            Assert.Equal({20261201, 20270131, 235959, 4, 480}, {.mudtMIXMT(0).mintSTRDATE, .mudtMIXMT(0).mintENDDATE, .mudtMIXMT(0).mintENDTIME, .mudtMIXMT(0).mintKOSU2, .mudtMIXMT(0).mintKIN2})
            ' The same company and code under store 3 has no row, so the read reports False rather
            ' than throwing.
            .mudtMIXMT(0).mintTENPO = 3
            Assert.False(.fncミックスマッチ_get())
            ' 画面は会社とコードだけ設定する：その番号を持つ店舗の数
            Dim intCnt As Integer
            ' Only company and code are set, and the count comes back through the ByRef argument;
            ' an unused code (9) still returns True with a count of 0.
            .mintKAISYA = 1 : .mintCD = 1
            Assert.True(.FncCD_Tenpo_Check(intCnt)) : Assert.Equal(2, intCnt)
            .mintCD = 9
            Assert.True(.FncCD_Tenpo_Check(intCnt)) : Assert.Equal(0, intCnt)
        End With
    End Sub

    <Fact>
    Public Sub 新規は有効な項目だけ書きコミットとロールバック()
        Dim strSQL As String = ""
        Dim trn = fncTrn()
        ' Store 3, code 5, with flags 4, 5, 7, 9 and 10; the other fields filled by subSet are
        ' left out of the INSERT.
        subSet(3, 5, 4, 5, 7, 9, 10)
        mobjMix.sub新規_SQL(strSQL)
        Assert.True(mobjMix.FncSQL_write_Exec_No(strSQL))
        ' Argument 1 becomes SKBN 1 on the S_MIXMT row, as the check after the commit shows.
        Assert.True(mobjMix.Fnc送信ミックス処理(1))
        ' 同じキーの追加は失敗（例外なし）、トランザクションは続けられる
        Assert.False(mobjMix.FncSQL_write_Exec_No(strSQL))
        trn.Commit()
        ' KOSU2 was set to 4 but reads back 0 and STRTIME is 0, so those fields were not in the
        ' flagged set; TANTO 2 comes from mlngTANTO.
        Assert.Equal("新セット,20270101,0,20270228,2,300,0,2", Q("SELECT NM || ',' || STRDATE || ',' || STRTIME || ',' || ENDDATE || ',' || KOSU1 || ',' || KIN1 || ',' || KOSU2 || ',' || TANTO FROM M_MIXMT WHERE KAISYA = 1 AND TENPO = 3 AND CD = 5"))
        Assert.Equal(1, Q("SELECT SKBN FROM S_MIXMT WHERE TENPO = 3 AND CD = 5 AND KIN1 = 300"))

        ' A new transaction is needed after the commit; rolling it back leaves no code 6 row,
        ' which shows that the insert ran inside the transaction.
        trn = fncTrn()
        subSet(3, 6, 4)
        mobjMix.sub新規_SQL(strSQL)
        Assert.True(mobjMix.FncSQL_write_Exec_No(strSQL))
        trn.Rollback()
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM M_MIXMT WHERE CD = 6"))
    End Sub

    <Fact>
    Public Sub 変更は有効な項目だけ削除は送信に削除区分()
        Dim strSQL As String = ""
        Dim trn = fncTrn()
        ' Only flags 4 and 10 are set, yet the expected row keeps the stored start date, end date
        ' and KOSU2 (3, not 4); only the flagged fields are overwritten.
        subSet(1, 1, 4, 10)
        mobjMix.sub変更_SQL(strSQL)
        Assert.True(mobjMix.FncSQL_write_Exec_No(strSQL))
        Assert.True(mobjMix.Fnc送信ミックス処理(1))
        ' A second send for the same key in the same transaction still succeeds.
        Assert.True(mobjMix.Fnc送信ミックス処理(1))
        trn.Commit()
        Assert.Equal("新セット,20260101,20271231,2,300,3,2", Q("SELECT NM || ',' || STRDATE || ',' || ENDDATE || ',' || KOSU1 || ',' || KIN1 || ',' || KOSU2 || ',' || TANTO FROM M_MIXMT WHERE TENPO = 1 AND CD = 1"))

        trn = fncTrn()
        ' No flags are needed for delete; the send with SKBN 2 runs first while the master row
        ' still exists, and the S_MIXMT row then carries the name 新セット.
        subSet(1, 1)
        Assert.True(mobjMix.Fnc送信ミックス処理(2))
        mobjMix.sub削除_SQL(strSQL)
        Assert.True(mobjMix.FncSQL_write_Exec_No(strSQL))
        trn.Commit()
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM M_MIXMT WHERE TENPO = 1 AND CD = 1"))
        Assert.Equal("2,新セット", Q("SELECT SKBN || ',' || NM FROM S_MIXMT WHERE TENPO = 1 AND CD = 1"))
        ' Only store 1's row is removed; the other store holding code 1 keeps its row.
        Assert.Equal(1L, Q("SELECT COUNT(*) FROM M_MIXMT WHERE CD = 1"))
    End Sub

    <Fact>
    Public Sub 商品読込は税区分9で部門の区分と店舗ロック()
        With mobjSyohn
            ' Each pair is a JAN and the expected EffectiveUriTax; the loop clears and rereads for
            ' each product.
            For Each t In {({4900000000016, 0}), ({4900000000023, 1}), ({4900000000030, 0}), ({4900000000054, 1}), ({4900000000092, 2})}
                .sub商品_Clear_All()
                .mudtSYOHN(0).mintKAISYA = 1 : .mudtSYOHN(0).mintTENPO = 1 : .mudtSYOHN(0).mlngCD = t(0)
                Assert.True(.fnc商品_get())
                Assert.Equal(CInt(t(1)), .mudtSYOHN(0).EffectiveUriTax)
            Next
            ' These values belong to the last product read in the loop (4900000000092).
            Assert.Equal("切手84円,30,84,84,84,0", String.Join(",", { .mudtSYOHN(0).mstrNM, .mudtSYOHN(0).mintBUMON, .mudtSYOHN(0).mdecUKIN, .mudtSYOHN(0).mdecUKINS, .mudtSYOHN(0).mdecDKIN, .mudtSYOHN(0).mintMIX}))
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = 1 : .mudtSYOHN(0).mintTENPO = 2 : .mudtSYOHN(0).mlngCD = 4900000000016
            Assert.True(.fnc商品_get()) : Assert.Equal(98D, .mudtSYOHN(0).mdecUKIN)
            ' With the lock flag set, the same store 2 key reads 100 instead of 98.
            .mintSyohnTenpoLock = 1
            Assert.True(.fnc商品_get()) : Assert.Equal(100D, .mudtSYOHN(0).mdecUKIN)
            .mudtSYOHN(0).mlngCD = 4900000000047
            ' Under the lock, this JAN is not found for store 2.
            Assert.False(.fnc商品_get())
        End With
    End Sub

    <Fact>
    Public Sub ミックスの商品一覧の列とMIXの登録と解除()
        Dim strSQL As String = ""
        ' Runs outside the transaction, yet the list below still shows 258 in column 4 for this
        ' JAN.
        Q("UPDATE M_SYOHN SET UKINS = 999 WHERE TENPO = 1 AND CD = 4900000000047")
        Dim trn = fncTrn()
        With mobjSyohn
            .mintTenpo = 1 : .mlngCd = 4900000000047 : .mintMix = 1
            Assert.True(.Fncミックス登録(strSQL))
            Assert.True(.FncSQL_write_Exec_No(strSQL))
            trn.Commit()
            Assert.True(.fnc商品複数MIX_get())
            .subミックス検索(strSQL)
            Assert.True(.fncSQL_DataTable_EXEC(strSQL))
            ' 0 JAN、1 名称、2 部門、4 表示売価、7 表示原価（税区分 0・1 は税込、2 は税抜）
            Dim rows = .mDBTable.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", {r(0), r(1), r(2), r(4), r(7)})).ToArray()
            Assert.Equal({"4900000000016,緑茶500ml,10,110,66", "4900000000023,ほうじ茶500ml,10,120,70",
                          "4900000000030,麦茶2L,10,217,132", "4900000000047,台所用洗剤,20,258,150"}, rows)

            ' The returned transaction is not kept; it is reached through .mtrnOracle for the
            ' commit.
            fncTrn()
            Assert.True(.Fncミックス削除(strSQL))
            Assert.True(.FncSQL_write_Exec_No(strSQL))
            .mtrnOracle.Commit()
            ' Once JAN 4900000000047 is removed, mix 1 yields nothing, and neither does the unused
            ' mix 9; another product's MIX value of 2 is left untouched.
            Assert.False(.fnc商品複数MIX_get())
            .mintMix = 9
            Assert.False(.fnc商品複数MIX_get())
            Assert.Equal(2, Q("SELECT MIX FROM M_SYOHN WHERE TENPO = 1 AND CD = 4900000000078"))
        End With
    End Sub

    <Fact>
    Public Sub 送信商品はマスターから作り直す()
        Dim trn = fncTrn()
        With mobjSyohn
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = 1 : .mudtSYOHN(0).mintTENPO = 1 : .mudtSYOHN(0).mlngCD = 4900000000016
            Assert.True(.Fnc送信商品ファイル処理(1))
            Q("UPDATE M_SYOHN SET MIX = 0 WHERE TENPO = 1 AND CD = 4900000000016")
            ' The second call picks up MIX 0 from the master, so the send row is rebuilt from the
            ' master rather than kept.
            Assert.True(.Fnc送信商品ファイル処理(1))
        End With
        trn.Commit()
        Assert.Equal("1,0,110,H1218NI", Q("SELECT SKBN || ',' || MIX || ',' || UKINS || ',' || PGMID FROM S_SYOHN WHERE TENPO = 1 AND CD = 4900000000016"))
    End Sub

    <Fact>
    Public Sub 全店舗の送信と削除()
        Q("UPDATE M_SYOHN SET MIX = 1 WHERE TENPO = 2 AND CD = 4900000000016")
        Dim trn = fncTrn()
        ' After store 2's product is marked, four send rows carry MIX 1.
        Assert.True(mobjSyohn.Fnc商品_TO_送信商品_NIS(1, True))
        trn.Commit()
        Assert.Equal(4L, Q("SELECT COUNT(*) FROM S_SYOHN WHERE MIX = 1"))
        trn = fncTrn()
        With mobjSyohn
            ' Order matters: send-row delete, product resend, then master clear; the result is
            ' four MIX 0 rows with SKBN 1, and no master product with MIX 1.
            Assert.True(.Fncミックス送信商品削除_NIS(1))
            Assert.True(.Fnc商品_TO_送信商品_NIS(1, False))
            Assert.True(.Fncミックス商品削除_NIS(1))
        End With
        With mobjMix
            .mintKAISYA = 1 : .mintCD = 1
            ' The mix is sent, its send rows are deleted, it is sent again with True, and then the
            ' masters are removed; both stores end with SKBN 2 and two other mixes remain.
            Assert.True(.Fncミックス_To_送信ミックス_NIS(False))
            Assert.True(.FN送信ミックス_削除_NIS())
            Assert.True(.Fncミックス_To_送信ミックス_NIS(True))
            Assert.True(.Fncミックス_削除_NIS())
        End With
        trn.Commit()
        Assert.Equal(4L, Q("SELECT COUNT(*) FROM S_SYOHN WHERE MIX = 0 AND SKBN = 1"))
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM M_SYOHN WHERE MIX = 1"))
        Assert.Equal("1:2,2:2", Q("SELECT MIN(TENPO) || ':' || MIN(SKBN) || ',' || MAX(TENPO) || ':' || MAX(SKBN) FROM S_MIXMT WHERE CD = 1"))
        Assert.Equal(0L, Q("SELECT COUNT(*) FROM M_MIXMT WHERE CD = 1"))
        Assert.Equal(2L, Q("SELECT COUNT(*) FROM M_MIXMT"))
    End Sub

    <Fact>
    Public Sub 売価チェック表()
        Dim dt As New DataTable
        ' The key (TENPO, JAN) lets Rows.Find look up a result; the other columns default to 0 for
        ' values that are not filled.
        dt.PrimaryKey = {dt.Columns.Add("TENPO", GetType(Integer)), dt.Columns.Add("JAN", GetType(Long))}
        For Each s In {"UKIN", "ENDDATE", "MIX", "URITAX", "UKINS", "URITAX_BMN"}
            dt.Columns.Add(s, GetType(Integer)).DefaultValue = 0
        Next
        Assert.True(mobjSyohn.Fnc商品チェック_NIS(dt, "1,2,3", "4900000000016,4900000000078,4900000000054"))
        ' Three stores by three JANs give nine pairs, but only six rows are returned.
        Assert.Equal(6, dt.Rows.Count)
        ' Skip(2) drops the two key columns, so only the value columns are joined.
        Dim fnc = Function(t As Integer, j As Long) String.Join(",", dt.Rows.Find(New Object() {t, j}).ItemArray.Skip(2))
        Assert.Equal("100,20271231,1,0,110,0", fnc(1, 4900000000016))
        Assert.Equal("150,20270131,2,0,165,0", fnc(1, 4900000000078))
        Assert.Equal("98,0,0,0,107,0", fnc(2, 4900000000016))
        ' A product with tax 9 gets its section's tax code (1) in URITAX_BMN.
        Assert.Equal("150,0,0,9,150,1", fnc(2, 4900000000054))
        ' An empty JAN list still returns True.
        Assert.True(mobjSyohn.Fnc商品チェック_NIS(dt, "1", ""))
    End Sub

    <Fact>
    Public Sub 配列の商品にMIXと更新情報を書く()
        Dim obj As New clsSYOHN配列.mclsSYOHN配列 With {.mcnnMate = mobjDB.mcnnMate, .mobjcommDB = mobjDB}
        ' Indices 0 to 2 are filled next, so the argument acts as the upper bound, and gintMax is
        ' set to match.
        obj.SubSyohn配列_ReDim(2)
        For i = 0 To 2
            obj.mintKAISYA(i) = 1 : obj.mintTENPO(i) = i + 1 : obj.mlngCD(i) = 4900000000016 : obj.mintMIX(i) = 7
            obj.mintHENDATE(i) = 20270301 : obj.mintKOSDATE(i) = 20270302 : obj.mintKOSTIME(i) = 123456 : obj.mintTNMTNO(i) = 5 : obj.mstrPGMID(i) = "H1218NI"
        Next
        obj.gintMax = 2
        ' The array object is not linked to fncTrn, so it gets its own transaction.
        obj.mtrnOracle = mobjDB.mcnnMate.BeginTransaction()
        Assert.True(obj.FncSyohn_UpDate配列_H1218NI())
        obj.mtrnOracle.Commit()
        Assert.Equal("7,20270301,20270302,123456,5", Q("SELECT MIX || ',' || HENDATE || ',' || KOSDATE || ',' || KOSTIME || ',' || TNMTNO FROM M_SYOHN WHERE TENPO = 2 AND CD = 4900000000016"))
        Assert.Equal(1L, Q("SELECT COUNT(*) FROM M_SYOHN WHERE MIX = 7 AND TENPO = 1"))
        ' Store 3's row keeps MIX 0 even though index 2 was given MIX 7.
        Assert.Equal(0, Q("SELECT MIX FROM M_SYOHN WHERE TENPO = 3 AND CD = 4900000000016"))
    End Sub

End Class
