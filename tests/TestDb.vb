Imports Oracle.DataAccess.Client

' テスト用：サンプルデータベースの再読込、値の確認、開始済みの共通処理
Public Module TestDb

    Public Const gstrConnect As String = "Host=localhost;Port=5432;Database=h1218ni;Username=h1218ni;Password=h1218ni"
    ''' <summary>
    ''' Holds the connection of each object returned by NewCommDB; Reset closes every one of them
    ''' and then empties the list before it reloads the data.
    ''' </summary>
    Private mlstOpen As New List(Of OracleConnection)

    ' テストの出力フォルダー（INI\ がある所、末尾の区切りなし）
    Public ReadOnly Property OutDir As String
        Get
            ' TrimEnd removes any trailing slash or backslash, so "/x/bin/Debug/" becomes
            ' "/x/bin/Debug" and callers can append their own separator.
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        End Get
    End Property

    ' リポジトリの最上位（このファイルのコンパイル時の場所から）
    Public ReadOnly Property RepoRoot As String
        Get
            ' The first GetDirectoryName turns the path of this source file into its tests folder,
            ' and the second turns that into the folder above it.
            Return IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(fncThisFile()))
        End Get
    End Property

    ''' <summary>
    ''' When the argument is omitted, the compiler fills in this file's path at build time, so
    ''' RepoRoot points at the folder where the tests were built.
    ''' </summary>
    Private Function fncThisFile(<Runtime.CompilerServices.CallerFilePath> Optional ByVal strFile As String = "") As String
        Return strFile
    End Function

    ' 全テーブルを空にして db/sample.sql を読込み直す。前のテストの接続は閉じる
    Public Sub Reset()
        For Each cnn In mlstOpen
            cnn.Close()
        Next
        mlstOpen.Clear()
        Using cnn As New OracleConnection(gstrConnect)
            cnn.Open()
            ' The truncate and the whole sample script are sent as one command text, joined by a
            ' semicolon, and run by a single ExecuteNonQuery.
            Dim strSQL = "TRUNCATE TABLE M_TENPO, M_TANTO, M_BUMON, M_SYOHN, M_MIXMT, M_SNAME, M_MSG, S_MIXMT, S_SYOHN;" &
                         IO.File.ReadAllText(IO.Path.Combine(RepoRoot, "db", "sample.sql"))
            Call New OracleCommand(strSQL, cnn).ExecuteNonQuery()
        End Using
    End Sub

    ' 値 1 つを返す。値は :p0, :p1 ... で渡す
    Public Function Scalar(ByVal strSQL As String, ByVal ParamArray objValues() As Object) As Object
        Using cnn As New OracleConnection(gstrConnect)
            cnn.Open()
            Dim cmd As New OracleCommand(strSQL, cnn)
            ' Each parameter is named by its position, so Scalar("... :p0 ... :p1", 5, "A") binds
            ' 5 to p0 and "A" to p1.
            For i = 0 To objValues.Length - 1
                cmd.Parameters.Add("p" & i, objValues(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' 出力フォルダーの端末設定で開始し DB を開いた共通処理（strPath で別フォルダーも可）
    Public Function NewCommDB(Optional ByVal strPath As String = Nothing) As clsCommDB.mclsCommDB
        Dim obj As New clsCommDB.mclsCommDB With {.mstrPATH = If(strPath, OutDir)}
        ' OrElse stops at the first failure, so DB open is only tried after common start succeeds;
        ' if either step fails, the test throws with the path.
        If Not obj.pfc共通開始() OrElse Not obj.pfcDBOpen() Then Throw New Exception("共通処理を開始できません: " & obj.mstrPATH)
        ' Registered here so the next Reset closes this connection.
        mlstOpen.Add(obj.mcnnMate)
        Return obj
    End Function

End Module
