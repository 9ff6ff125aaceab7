''' <summary>
''' Checks the shared database class and three master lookups against the sample database that
''' TestDb prepares. xUnit creates a new instance for every test, so the constructor's reset gives
''' each test the same starting data. Settings come from the terminal XML under the folder given to
''' TestDb.NewCommDB. The lookup classes borrow that object's open connection through mcnnMate, so
''' their checks run on the sample rows.
''' </summary>
Public Class CommDBTests

    Public Sub New()
        TestDb.Reset()
    End Sub

    <Fact>
    Public Sub 端末設定を読込みDBを開きシステム日付とメッセージを取る()
        Dim obj = TestDb.NewCommDB()
        Assert.Equal("1", obj.Xml初期設定.Xml処理店舗)
        obj.pfcGetSysdate()
        ' The date is compared as a yyyyMMdd integer of eight digits, and the time is an hhmmss
        ' integer, so it lies between 0 and 235959.
        Assert.Equal(CInt(Now.ToString("yyyyMMdd")), obj.mintSYSDATE)
        Assert.InRange(obj.mintSYSDATE_Time, 0, 235959)
        ' Message 90/90 exists in the sample data and fills mstrMsg_1; 90/1 does not, so the
        ' lookup gives False.
        Assert.True(obj.FncGET_MSG(90, 90))
        Assert.Equal("XMLファイルのロードが失敗しました。プログラムを終了します。", obj.mstrMsg_1)
        Assert.False(obj.FncGET_MSG(90, 1))
    End Sub

    <Fact>
    Public Sub 設定ファイルが無いかDBに繋がらないときはFalse()
        ' No settings file is in this folder, so nothing is read: the store stays Nothing and
        ' startup gives False.
        Dim obj As New clsCommDB.mclsCommDB With {.mstrPATH = IO.Path.Combine(IO.Path.GetTempPath(), "h1218ni_none")}
        Assert.Null(obj.Xml初期設定.Xml処理店舗)
        Assert.False(obj.pfc共通開始())
        ' A wrong password makes the open fail, and pfcDBOpen reports this as False rather than an
        ' exception.
        obj.Xml初期設定.Xmlオラクル = "Host=localhost;Port=5432;Database=h1218ni;Username=h1218ni;Password=wrong"
        Assert.False(obj.pfcDBOpen())
    End Sub

    <Fact>
    Public Sub 終了時に設定を書き戻しログを追記する()
        ' A fresh folder for each run holds a copy of the sample settings, so the log starts empty
        ' and only the two lines written here are counted.
        Dim strDir = IO.Path.Combine(IO.Path.GetTempPath(), "h1218ni_ini_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        IO.File.Copy(IO.Path.Combine(TestDb.OutDir, "INI", "WELVOLOR_MATE.xml"), IO.Path.Combine(strDir, "INI", "WELVOLOR_MATE.xml"))
        Dim obj = TestDb.NewCommDB(strDir)
        obj.Xml初期設定.Xml担当者 = "000003"
        obj.Xml初期設定.XmlLOG_PATH = strDir
        obj.psb共通終了()
        obj.psbログ出力("H1218NI,テスト")
        obj.psbログ出力("H1218NI,二行目")

        Dim obj2 = TestDb.NewCommDB(strDir)
        Assert.Equal("000003", obj2.Xml初期設定.Xml担当者)
        Assert.Equal("1", obj2.Xml初期設定.Xml会社)
        Dim strLines = IO.File.ReadAllLines(IO.Path.Combine(strDir, obj.Xml初期設定.XmlLOG))
        Assert.Equal(2, strLines.Length)
        ' Each log line starts with the date as yyyy/MM/dd and a space, eleven characters in all,
        ' and ends with the text passed in, after a comma.
        Assert.Equal(Now.ToString("yyyy/MM/dd") & " ", strLines(0).Substring(0, 11))
        Assert.EndsWith(",H1218NI,テスト", strLines(0))
        IO.Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub 店舗の存在チェックと店舗一覧()
        Dim objTenpo As New clsTENPO.mclsTENPO With {.mcnnMate = TestDb.NewCommDB().mcnnMate, .mintKAISYA = 1, .mintCD = 2}
        Assert.True(objTenpo.fncTENPO_Check())
        Assert.Equal("駅前店", objTenpo.mstrTENPO_Name)
        objTenpo.mintCD = 9
        Assert.False(objTenpo.fncTENPO_Check())
        Assert.Equal("", objTenpo.mstrTENPO_Name)

        Dim dt As New DataTable
        ' CD is the key so that rows can be found with Rows.Find. Both columns exist beforehand,
        ' so the fill adds none and the count stays 2; this needs the query's upper-cased column
        ' names to be CD and NM.
        dt.PrimaryKey = {dt.Columns.Add("CD", GetType(Integer))}
        dt.Columns.Add("NM", GetType(String))
        objTenpo.fncSQL_DataTable_Index_Get(dt)
        ' The list includes store 0 as well as stores 1 to 3.
        Assert.Equal({0, 1, 2, 3}, dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("CD"))))
        Assert.Equal("郊外店", dt.Rows.Find(3)("NM"))
        Assert.Equal(2, dt.Columns.Count)
    End Sub

    <Fact>
    Public Sub 担当者のパスワードとレベル()
        Dim objTanto As New clsTANTO.mclsTANTO With {.mcnnMate = TestDb.NewCommDB().mcnnMate, .mintKAISYA = 1, .mlngCD = 2}
        Assert.True(objTanto.fncTANTO_Check())
        Assert.Equal("佐藤花子", objTanto.mstrTANTO_Name)
        Assert.Equal(1234, objTanto.mintPassWord)
        objTanto.mlngCD = 3
        Assert.True(objTanto.fncTANTO_Check())
        ' Staff 3 has no password set, which reads back as 0.
        Assert.Equal(0, objTanto.mintPassWord)
        Assert.Equal(9, objTanto.mintLevel)
        objTanto.mlngCD = 99
        Assert.False(objTanto.fncTANTO_Check())
    End Sub

    <Fact>
    Public Sub その他名称のVALUE1()
        Dim objSname As New clsSNAME.mclsSNAME With {.mcnnMate = TestDb.NewCommDB().mcnnMate}
        With objSname
            .mudtSNAME(0).mintKAISYA = 1
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 41
            Assert.True(.fncその他名_get())
            Assert.Equal(1D, .mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 42
            Assert.False(.fncその他名_get())
        End With
    End Sub

End Class
