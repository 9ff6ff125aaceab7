Imports Oracle.DataAccess.Client

Namespace clsSYOHN

    ''' <summary>商品マスター（M_SYOHN）のミックスマッチ番号と送信商品（S_SYOHN）の読み書き。</summary>
    Public Class mclsSYOHN

        ''' <summary>
        ''' One product row from fnc商品_get; only element 0 of mudtSYOHN is used, and its key fields
        ''' are inputs.
        ''' </summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mlngCD As Long           'JAN
            Public mstrNM As String
            Public mintBUMON As Integer
            Public mdecDKIN As Decimal
            Public mdecUKIN As Decimal
            Public mdecDKINS As Decimal     '税込
            Public mdecUKINS As Decimal     '税込
            ''' <summary>
            ''' The clearing functions below set it to 0.
            ''' </summary>
            Public mintMIX As Integer
            '売上税区分：商品の区分、9 のときは部門の区分
            Public EffectiveUriTax As Integer
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        ''' <summary>
        ''' fncCommand gives every command this transaction, reads included; commit and rollback are
        ''' the caller's.
        ''' </summary>
        Public mtrnOracle As OracleTransaction

        Public mudtSYOHN(0) As Data
        ''' <summary>
        ''' Key for the mix-match functions, separate from mudtSYOHN(0), which is read only by
        ''' fnc商品_get and Fnc送信商品ファイル処理.
        ''' </summary>
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        Public mintMix As Integer
        '商品マスター店舗ロック（0 以外：商品は店舗 0 にあるので店舗 0 を読む）
        Public mintSyohnTenpoLock As Integer
        ''' <summary>
        ''' Replaced with a new table on each successful fncSQL_DataTable_EXEC; left as it was on
        ''' failure.
        ''' </summary>
        Public mDBTable As New DataTable

        '実効の売上税区分（S = M_SYOHN、B = M_BUMON）
        Private Const mstrTAX As String = "CASE WHEN S.URITAX = 9 THEN COALESCE(B.URITAX, 0) ELSE S.URITAX END"
        ''' <summary>
        ''' LEFT JOIN keeps products whose department has no M_BUMON row; mstrTAX then gives 0 for
        ''' URITAX 9. E.g. URITAX 9 with department URITAX 2 gives 2, URITAX 9 without a row gives
        ''' 0, URITAX 1 gives 1.
        ''' </summary>
        Private Const mstrBUMON As String = " FROM M_SYOHN S LEFT JOIN M_BUMON B ON B.KAISYA = S.KAISYA AND B.CD = S.BUMON"
        ''' <summary>
        ''' Copied as-is into S_SYOHN; URITAX here is the product's own value, not the effective
        ''' one.
        ''' </summary>
        Private Const mstr列1 As String = "NM, BUMON, URITAX, DKIN, UKIN, DKINS, UKINS"
        Private Const mstr列2 As String = "HENDATE, KOSDATE, KOSTIME, TNMTNO, PGMID"
        ''' <summary>
        ''' Always at the end of the SQL, so its parameters are added last to match positional
        ''' binding.
        ''' </summary>
        Private Const mstrKey As String = " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD"

        'subミックス検索 などで作った SQL のパラメータ（SQL 中の順）
        Private mlstPrm As New List(Of OracleParameter)

        ''' <summary>mudtSYOHN(0) のキーで読込む。有れば True。</summary>
        Public Function fnc商品_get() As Boolean
            Try
                With mudtSYOHN(0)
                    ' Under the store lock the row of store 0 is read, but .mintTENPO keeps the
                    ' caller's value.
                    Dim dt As DataTable = fncTable("SELECT S.NM, S.BUMON, S.DKIN, S.UKIN, S.DKINS, S.UKINS, S.MIX, " & mstrTAX & " AS ZEI" & mstrBUMON &
                                                   " WHERE S.KAISYA = :KAISYA AND S.TENPO = :TENPO AND S.CD = :CD",
                                                   prm("KAISYA", .mintKAISYA), prm("TENPO", fnc読込店舗(.mintTENPO)), prm("CD", .mlngCD))
                    If dt.Rows.Count = 0 Then Return False
                    Dim dr As DataRow = dt.Rows(0)
                    .mstrNM = dr("NM").ToString()
                    ' A NULL in a numeric column makes the conversion throw; that is logged and
                    ' returns False like a missing row.
                    .mintBUMON = CInt(dr("BUMON"))
                    .mdecDKIN = CDec(dr("DKIN"))
                    .mdecUKIN = CDec(dr("UKIN"))
                    .mdecDKINS = CDec(dr("DKINS"))
                    .mdecUKINS = CDec(dr("UKINS"))
                    .mintMIX = CInt(dr("MIX"))
                    ' ZEI is the effective class from mstrTAX, not the raw URITAX.
                    .EffectiveUriTax = CInt(dr("ZEI"))
                End With
                Return True
            Catch ex As Exception
                subログ("fnc商品_get", ex)
                Return False
            End Try
        End Function

        Public Sub sub商品_Clear_All()
            ' ReDim without Preserve zeroes every field; NM is then set to "".
            ReDim mudtSYOHN(0)
            mudtSYOHN(0).mstrNM = ""
        End Sub

        ''' <summary>mintKaisya/mintTenpo の商品に MIX = mintMix のものが有れば True。</summary>
        Public Function fnc商品複数MIX_get() As Boolean
            Try
                Dim dt As DataTable = fncTable("SELECT COUNT(*) AS CNT FROM M_SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND MIX = :MIX",
                                               prm("KAISYA", mintKaisya), prm("TENPO", fnc読込店舗(mintTenpo)), prm("MIX", mintMix))
                ' COUNT returns one row; any count above 0 gives True.
                Return CInt(dt.Rows(0)("CNT")) > 0
            Catch ex As Exception
                subログ("fnc商品複数MIX_get", ex)
                Return False
            End Try
        End Function

        ''' <summary>ミックスマッチ mintMix の商品一覧の SQL。列：0 JAN、1 名称、2 部門、3 実効税区分、
        ''' 4 表示売価、5 売価、6 売価税込、7 表示原価。表示の値は、実効税区分 0・1 は税込、他は税抜
        ''' （税表示 1 の画面の規則。画面の gintZeiHyoji はこのクラスには渡らない）。</summary>
        Public Sub subミックス検索(ByRef strSQL As String)
            ' Columns 4 and 7 pick the tax-inclusive price when the effective class is 0 or 1,
            ' else the tax-exclusive one; e.g. effective class 2 shows UKIN and DKIN. mstrTAX has
            ' no placeholders, so only the three WHERE parameters bind.
            strSQL = "SELECT S.CD, S.NM, S.BUMON, " & mstrTAX & " AS ZEI," &
                     " CASE WHEN " & mstrTAX & " IN (0, 1) THEN S.UKINS ELSE S.UKIN END AS UKIN_HYOJI, S.UKIN, S.UKINS," &
                     " CASE WHEN " & mstrTAX & " IN (0, 1) THEN S.DKINS ELSE S.DKIN END AS DKIN_HYOJI" & mstrBUMON &
                     " WHERE S.KAISYA = :KAISYA AND S.TENPO = :TENPO AND S.MIX = :MIX ORDER BY S.CD"
            mlstPrm.Clear()
            ' The store passes through fnc読込店舗, so under the lock the list comes from store 0.
            mlstPrm.AddRange({prm("KAISYA", mintKaisya), prm("TENPO", fnc読込店舗(mintTenpo)), prm("MIX", mintMix)})
        End Sub

        ''' <summary>SQL（subミックス検索）を実行して mDBTable へ。</summary>
        Public Function fncSQL_DataTable_EXEC(ByVal strSQL As String) As Boolean
            Try
                ' Uses the parameters left by the most recent SQL builder, so subミックス検索 must be
                ' the last one called before this.
                mDBTable = fncTable(strSQL, mlstPrm.ToArray())
                Return True
            Catch ex As Exception
                subログ("fncSQL_DataTable_EXEC", ex)
                Return False
            End Try
        End Function

        ''' <summary>mintKaisya/mintTenpo の MIX = mintMix の商品の MIX を 0 にする SQL。</summary>
        Public Function Fncミックス削除(ByRef strSQL As String) As Boolean
            ' NEWMIX is a parameter and comes first because SET precedes WHERE under positional
            ' binding.
            strSQL = "UPDATE M_SYOHN SET MIX = :NEWMIX WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND MIX = :MIX"
            mlstPrm.Clear()
            mlstPrm.AddRange({prm("NEWMIX", 0), prm("KAISYA", mintKaisya), prm("TENPO", mintTenpo), prm("MIX", mintMix)})
            Return True
        End Function

        ''' <summary>mintKaisya/mintTenpo/mlngCd の商品を MIX = mintMix にする SQL。</summary>
        Public Function Fncミックス登録(ByRef strSQL As String) As Boolean
            strSQL = "UPDATE M_SYOHN SET MIX = :MIX" & mstrKey
            mlstPrm.Clear()
            ' MIX first for the SET, then the key in mstrKey order.
            mlstPrm.AddRange({prm("MIX", mintMix), prm("KAISYA", mintKaisya), prm("TENPO", mintTenpo), prm("CD", mlngCd)})
            Return True
        End Function

        ''' <summary>Fncミックス削除 等の SQL をそのパラメータで mtrnOracle 内に実行。失敗は False。</summary>
        Public Function FncSQL_write_Exec_No(ByVal strSQL As String) As Boolean
            ' Runs with the list from the most recent Fncミックス削除, Fncミックス登録 or subミックス検索 call.
            Return fnc実行(strSQL, mlstPrm.ToArray())
        End Function

        ''' <summary>mudtSYOHN(0) のキーの送信商品をマスターから作り直す（SKBN = intKbn、1 = 追加・変更）。</summary>
        Public Function Fnc送信商品ファイル処理(ByVal intKbn As Integer) As Boolean
            With mudtSYOHN(0)
                ' Uses the mudtSYOHN(0) key, not mintKaisya/mintTenpo/mlngCd; deleting first means
                ' rerunning does not add a row beside the old one.
                If Not fnc実行("DELETE FROM S_SYOHN" & mstrKey, prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mlngCD)) Then Return False
                ' The row is copied from M_SYOHN, so when the master row is absent nothing is
                ' inserted and True is still returned.
                Return fnc実行("INSERT INTO S_SYOHN (KAISYA, TENPO, CD, SKBN, " & mstr列1 & ", MIX, " & mstr列2 & ") SELECT KAISYA, TENPO, CD, :SKBN, " &
                               mstr列1 & ", MIX, " & mstr列2 & " FROM M_SYOHN" & mstrKey,
                               prm("SKBN", intKbn), prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mlngCD))
            End With
        End Function

        ''' <summary>全店舗：ミックスマッチ intCD の商品の送信商品を削除。</summary>
        Public Function Fncミックス送信商品削除_NIS(ByVal intCD As Integer) As Boolean
            ' The correlated EXISTS removes send rows of any store whose master product currently
            ' has MIX = intCD, so it must run before Fncミックス商品削除_NIS resets MIX.
            Return fnc実行("DELETE FROM S_SYOHN WHERE KAISYA = :KAISYA AND EXISTS (SELECT 1 FROM M_SYOHN M WHERE M.KAISYA = S_SYOHN.KAISYA" &
                           " AND M.TENPO = S_SYOHN.TENPO AND M.CD = S_SYOHN.CD AND M.MIX = :MIX)",
                           prm("KAISYA", mintKaisya), prm("MIX", intCD))
        End Function

        ''' <summary>全店舗：ミックスマッチ intCD の商品を送信商品へ（MIX は blnKeepMix で残す、他は 0）。</summary>
        Public Function Fnc商品_TO_送信商品_NIS(ByVal intCD As Integer, ByVal blnKeepMix As Boolean) As Boolean
            ' Also selects by MIX = intCD and so must come before Fncミックス商品削除_NIS. With intCD 12
            ' and blnKeepMix False, every MIX 12 product is copied with MIX 0 and SKBN 1;
            ' parameters follow the SKBN, NEWMIX, KAISYA, MIX order of the SQL.
            Return fnc実行("INSERT INTO S_SYOHN (KAISYA, TENPO, CD, SKBN, " & mstr列1 & ", MIX, " & mstr列2 & ") SELECT KAISYA, TENPO, CD, :SKBN, " &
                           mstr列1 & ", :NEWMIX, " & mstr列2 & " FROM M_SYOHN WHERE KAISYA = :KAISYA AND MIX = :MIX",
                           prm("SKBN", 1), prm("NEWMIX", If(blnKeepMix, intCD, 0)), prm("KAISYA", mintKaisya), prm("MIX", intCD))
        End Function

        ''' <summary>全店舗：MIX = intCD の商品の MIX を 0 にする。</summary>
        Public Function Fncミックス商品削除_NIS(ByVal intCD As Integer) As Boolean
            Return fnc実行("UPDATE M_SYOHN SET MIX = :NEWMIX WHERE KAISYA = :KAISYA AND MIX = :MIX",
                           prm("NEWMIX", 0), prm("KAISYA", mintKaisya), prm("MIX", intCD))
        End Function

        ''' <summary>店舗・JAN（カンマ区切り）の商品の売価チェック用の値を dt（gdtbCheck）へ。
        ''' ENDDATE は商品が入っているミックスマッチ（同じ店舗）の終了日、無ければ 0。</summary>
        Public Function Fnc商品チェック_NIS(ByVal dt As DataTable, ByVal strTenpo As String, ByVal strJAN As String) As Boolean
            ' Either list empty means nothing to look up: True is returned and dt is left
            ' untouched.
            If String.IsNullOrEmpty(strTenpo) OrElse String.IsNullOrEmpty(strJAN) Then Return True
            Try
                Dim lst As New List(Of OracleParameter) From {prm("KAISYA", mintKaisya)}
                Dim strT() As String = Split(strTenpo, ",")
                Dim strJ() As String = Split(strJAN, ",")
                ' One placeholder per element: "1,3" and "100,200,300" produce IN (:T0, :T1) and
                ' IN (:J0, :J1, :J2); KAISYA, then T, then J is also their order in the SQL. A
                ' non-numeric element makes CInt or CLng throw, which returns False.
                For i As Integer = 0 To strT.Length - 1
                    lst.Add(prm("T" & i, CInt(strT(i))))
                Next
                For i As Integer = 0 To strJ.Length - 1
                    lst.Add(prm("J" & i, CLng(strJ(i))))
                Next
                ' The M_MIXMT join needs the same store and CD = S.MIX; with no match ENDDATE is
                ' 0. URITAX and URITAX_BMN come back separately, so the effective class is worked
                ' out by the caller.
                Dim strSQL As String = "SELECT S.TENPO, S.CD AS JAN, S.UKIN, COALESCE(M.ENDDATE, 0) AS ENDDATE, S.MIX, S.URITAX, S.UKINS," &
                    " COALESCE(B.URITAX, 0) AS URITAX_BMN" & mstrBUMON &
                    " LEFT JOIN M_MIXMT M ON M.KAISYA = S.KAISYA AND M.TENPO = S.TENPO AND M.CD = S.MIX" &
                    " WHERE S.KAISYA = :KAISYA" &
                    " AND S.TENPO IN (" & String.Join(", ", strT.Select(Function(s, i) ":T" & i)) & ")" &
                    " AND S.CD IN (" & String.Join(", ", strJ.Select(Function(s, i) ":J" & i)) & ")"
                Using da As New OracleDataAdapter(fncCommand(strSQL, lst.ToArray()))
                    ' Fill adds to the rows already in dt.
                    da.Fill(dt)
                End Using
                Return True
            Catch ex As Exception
                subログ("Fnc商品チェック_NIS", ex)
                Return False
            End Try
        End Function

        '読込む店舗：店舗ロック時は 0
        Private Function fnc読込店舗(ByVal intTenpo As Integer) As Integer
            ' E.g. lock 1 with store 5 reads store 0; lock 0 reads store 5.
            Return If(mintSyohnTenpoLock = 0, intTenpo, 0)
        End Function

        Private Shared Function prm(ByVal strName As String, ByVal objValue As Object) As OracleParameter
            Return New OracleParameter(strName, objValue)
        End Function

        Private Function fncCommand(ByVal strSQL As String, ByVal prms() As OracleParameter) As OracleCommand
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            cmd.Transaction = mtrnOracle
            For Each p As OracleParameter In prms
                ' New parameters are built from each name and value, in array order, which is the
                ' binding order.
                cmd.Parameters.Add(p.ParameterName, p.Value)
            Next
            Return cmd
        End Function

        Private Function fncTable(ByVal strSQL As String, ByVal ParamArray prms() As OracleParameter) As DataTable
            Dim dt As New DataTable
            Using da As New OracleDataAdapter(fncCommand(strSQL, prms))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        '書込み SQL を実行（mtrnOracle 内）。失敗はログに書いて False
        Private Function fnc実行(ByVal strSQL As String, ByVal ParamArray prms() As OracleParameter) As Boolean
            Try
                Using cmd As OracleCommand = fncCommand(strSQL, prms)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                subログ(strSQL, ex)
                Return False
            End Try
        End Function

        Private Sub subログ(ByVal strWhere As String, ByVal ex As Exception)
            ' With no mobjcommDB the error is dropped silently.
            If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力("clsSYOHN," & strWhere & "," & ex.Message)
        End Sub

    End Class

End Namespace
