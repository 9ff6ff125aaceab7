Public Class CommDBTests

    Public Sub New()
        TestDb.Reset()
    End Sub

    <Fact>
    Public Sub 端末設定を読込みDBを開きシステム日付とメッセージを取る()
        Dim obj = TestDb.NewCommDB()
        Assert.Equal("1", obj.Xml初期設定.Xml処理店舗)
        obj.pfcGetSysdate()
        Assert.Equal(CInt(Now.ToString("yyyyMMdd")), obj.mintSYSDATE)
        Assert.InRange(obj.mintSYSDATE_Time, 0, 235959)
        Assert.True(obj.FncGET_MSG(90, 90))
        Assert.Equal("XMLファイルのロードが失敗しました。プログラムを終了します。", obj.mstrMsg_1)
        Assert.False(obj.FncGET_MSG(90, 1))
        Assert.Equal(4L, TestDb.Scalar("SELECT COUNT(*) FROM M_TENPO WHERE KAISYA = :p0", 1))
    End Sub

End Class
