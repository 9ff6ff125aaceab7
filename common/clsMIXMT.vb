Imports Oracle.DataAccess.Client

Namespace clsMIXMT

    ''' <summary>ミックスマッチマスター（M_MIXMT）と送信ミックスマッチ（S_MIXMT）の読み書き。</summary>
    Public Class mclsMIXMT

        ''' <summary>
        ''' One M_MIXMT row; only element 0 of mudtMIXMT is used, as key input to fncミックスマッチ_get and
        ''' as values for the SQL builders.
        ''' </summary>
        Public Structure MIXMT
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mintCD As Integer
            Public mstrNM As String
            Public mintSTRDATE As Integer       'yyyyMMdd
            Public mintSTRTIME As Integer       'HHmmss
            Public mintENDDATE As Integer
            Public mintENDTIME As Integer
            Public mintKOSU1 As Integer
            Public mintKIN1 As Integer
            Public mintKOSU2 As Integer
            Public mintKIN2 As Integer
            Public mintKOSU3 As Integer
            Public mintKIN3 As Integer
            Public mintTNMTNO As Integer
            Public mstrPGMID As String
        End Structure

        ''' <summary>
        ''' fncCommand gives every command this transaction, reads included; beginning, committing
        ''' and rolling it back are left to the caller.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction

        Public mudtMIXMT(0) As MIXMT
        '送信・全店処理のキー
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mintCD As Integer
        Public mlngTANTO As Long
        '画面で変更できる項目（4 名称 … 14 金額３）
        Public mbln有効(50) As Boolean

        '項目 4～14 の列名
        Private Shared ReadOnly mstr項目() As String = {"NM", "STRDATE", "STRTIME", "ENDDATE", "ENDTIME", "KOSU1", "KIN1", "KOSU2", "KIN2", "KOSU3", "KIN3"}
        ''' <summary>
        ''' Shared by the SELECT in fncミックスマッチ_get and the INSERT … SELECT into S_MIXMT, so S_MIXMT
        ''' needs all these columns besides KAISYA, TENPO, CD and SKBN; TANTO, KOSDATE and KOSTIME
        ''' are selected but not kept in MIXMT.
        ''' </summary>
        Private Const mstr列 As String = "NM, STRDATE, STRTIME, ENDDATE, ENDTIME, KOSU1, KIN1, KOSU2, KIN2, KOSU3, KIN3, TANTO, KOSDATE, KOSTIME, TNMTNO, PGMID"
        ''' <summary>
        ''' Always placed at the end of the SQL, so its three parameters are added last; ODP.NET
        ''' binds by position by default.
        ''' </summary>
        Private Const mstrKey As String = " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD"

        'sub新規_SQL などで作った SQL のパラメータ（SQL 中の順）
        Private mlstPrm As New List(Of OracleParameter)

        ''' <summary>mudtMIXMT(0) のキーで読込む。有れば True。</summary>
        Public Function fncミックスマッチ_get() As Boolean
            Try
                With mudtMIXMT(0)
                    ' The key comes from mudtMIXMT(0) and the other fields are overwritten from
                    ' the row.
                    Dim dt As DataTable = fncTable("SELECT " & mstr列 & " FROM M_MIXMT" & mstrKey,
                                                   prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mintCD))
                    If dt.Rows.Count = 0 Then Return False
                    Dim dr As DataRow = dt.Rows(0)
                    .mstrNM = dr("NM").ToString()
                    ' A NULL in a numeric column makes CInt throw, which is logged and returned as
                    ' False, the same result as a missing row.
                    .mintSTRDATE = CInt(dr("STRDATE"))
                    .mintSTRTIME = CInt(dr("STRTIME"))
                    .mintENDDATE = CInt(dr("ENDDATE"))
                    .mintENDTIME = CInt(dr("ENDTIME"))
                    .mintKOSU1 = CInt(dr("KOSU1"))
                    .mintKIN1 = CInt(dr("KIN1"))
                    .mintKOSU2 = CInt(dr("KOSU2"))
                    .mintKIN2 = CInt(dr("KIN2"))
                    .mintKOSU3 = CInt(dr("KOSU3"))
                    .mintKIN3 = CInt(dr("KIN3"))
                    .mintTNMTNO = CInt(dr("TNMTNO"))
                    .mstrPGMID = dr("PGMID").ToString()
                End With
                Return True
            Catch ex As Exception
                subログ("fncミックスマッチ_get", ex)
                Return False
            End Try
        End Function

        Public Sub subミックスマッチ_Clear_All()
            ' ReDim without Preserve resets every field to 0 or Nothing; the two strings are then
            ' set to "" so they are not left Nothing.
            ReDim mudtMIXMT(0)
            mudtMIXMT(0).mstrNM = ""
            mudtMIXMT(0).mstrPGMID = ""
        End Sub

        ''' <summary>会社 mintKAISYA でコード mintCD を持つ店舗の数（全店舗）。
        ''' 呼出し元はこの店舗に無いと分かった番号で呼ぶので、数は他店の数になる。</summary>
        Public Function FncCD_Tenpo_Check(ByRef intCount As Integer) As Boolean
            ' Set before the Try so a failed query leaves 0.
            intCount = 0
            Try
                Dim dt As DataTable = fncTable("SELECT COUNT(*) AS CNT FROM M_MIXMT WHERE KAISYA = :KAISYA AND CD = :CD",
                                               prm("KAISYA", mintKAISYA), prm("CD", mintCD))
                ' COUNT returns one row, so Rows(0) exists even when no store has the code.
                intCount = CInt(dt.Rows(0)("CNT"))
                Return True
            Catch ex As Exception
                subログ("FncCD_Tenpo_Check", ex)
                Return False
            End Try
        End Function

        ''' <summary>追加 SQL：キー、mbln有効 の項目、更新情報。</summary>
        Public Sub sub新規_SQL(ByRef strSQL As String)
            With mudtMIXMT(0)
                mlstPrm.Clear()
                ' Key parameters first because the INSERT lists KAISYA, TENPO, CD before the other
                ' columns.
                mlstPrm.AddRange({prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mintCD)})
            End With
            Dim lst As List(Of OracleParameter) = fnc書込項目()
            mlstPrm.AddRange(lst)
            ' Each parameter name doubles as the column name: with only mbln有効(4) and mbln有効(9)
            ' True the columns are KAISYA, TENPO, CD, NM, KOSU1, TANTO, KOSDATE, KOSTIME, TNMTNO,
            ' PGMID; unlisted columns get their table defaults.
            strSQL = "INSERT INTO M_MIXMT (KAISYA, TENPO, CD, " & String.Join(", ", lst.Select(Function(p) p.ParameterName)) &
                     ") VALUES (:KAISYA, :TENPO, :CD, " & String.Join(", ", lst.Select(Function(p) ":" & p.ParameterName)) & ")"
        End Sub

        ''' <summary>変更 SQL：mbln有効 の項目と更新情報だけを書く。</summary>
        Public Sub sub変更_SQL(ByRef strSQL As String)
            mlstPrm.Clear()
            mlstPrm.AddRange(fnc書込項目())
            ' SET parameters come first and the key is appended after, matching the placeholders'
            ' positions since mstrKey follows the SET list.
            strSQL = "UPDATE M_MIXMT SET " & String.Join(", ", mlstPrm.Select(Function(p) p.ParameterName & " = :" & p.ParameterName)) & mstrKey
            With mudtMIXMT(0)
                mlstPrm.AddRange({prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mintCD)})
            End With
        End Sub

        Public Sub sub削除_SQL(ByRef strSQL As String)
            With mudtMIXMT(0)
                mlstPrm.Clear()
                mlstPrm.AddRange({prm("KAISYA", .mintKAISYA), prm("TENPO", .mintTENPO), prm("CD", .mintCD)})
            End With
            strSQL = "DELETE FROM M_MIXMT" & mstrKey
        End Sub

        ''' <summary>sub新規_SQL 等の SQL をそのパラメータで mtrnOracle 内に実行。失敗は False。</summary>
        Public Function FncSQL_write_Exec_No(ByVal strSQL As String) As Boolean
            ' Runs with the list left by the most recent sub新規_SQL, sub変更_SQL or sub削除_SQL, so one
            ' of them must come first.
            Return fnc実行(strSQL, mlstPrm.ToArray())
        End Function

        ''' <summary>送信ミックスマッチのキー（mintKAISYA/mintTENPO/mintCD）の行をマスターから作り直す。
        ''' intKbn 1 = 追加・変更、2 = 削除（SKBN）。</summary>
        Public Function Fnc送信ミックス処理(ByVal intKbn As Integer) As Boolean
            ' Deleting first means rerunning does not add a row beside the old one; if the insert
            ' then fails, the delete has already run.
            If Not fnc実行("DELETE FROM S_MIXMT" & mstrKey, prm("KAISYA", mintKAISYA), prm("TENPO", mintTENPO), prm("CD", mintCD)) Then Return False
            ' The row is copied from M_MIXMT, so for intKbn 2 this must run before the master row
            ' is deleted; otherwise nothing is inserted and True is still returned.
            Return fnc実行("INSERT INTO S_MIXMT (KAISYA, TENPO, CD, SKBN, " & mstr列 & ") SELECT KAISYA, TENPO, CD, :SKBN, " & mstr列 & " FROM M_MIXMT" & mstrKey,
                           prm("SKBN", intKbn), prm("KAISYA", mintKAISYA), prm("TENPO", mintTENPO), prm("CD", mintCD))
        End Function

        ''' <summary>全店舗：コード mintCD の送信行を削除。</summary>
        Public Function FN送信ミックス_削除_NIS() As Boolean
            ' Covers every store of company mintKAISYA; mintTENPO is not used.
            Return fnc実行("DELETE FROM S_MIXMT WHERE KAISYA = :KAISYA AND CD = :CD", prm("KAISYA", mintKAISYA), prm("CD", mintCD))
        End Function

        ''' <summary>全店舗：コード mintCD のマスター行を送信へ（blnDelete で SKBN 2、他は 1）。</summary>
        Public Function Fncミックス_To_送信ミックス_NIS(ByVal blnDelete As Boolean) As Boolean
            ' Run after FN送信ミックス_削除_NIS, or the copies sit beside the old send rows, and before
            ' Fncミックス_削除_NIS, since the copy reads the master rows.
            Return fnc実行("INSERT INTO S_MIXMT (KAISYA, TENPO, CD, SKBN, " & mstr列 & ") SELECT KAISYA, TENPO, CD, :SKBN, " & mstr列 &
                           " FROM M_MIXMT WHERE KAISYA = :KAISYA AND CD = :CD",
                           prm("SKBN", If(blnDelete, 2, 1)), prm("KAISYA", mintKAISYA), prm("CD", mintCD))
        End Function

        ''' <summary>全店舗：コード mintCD のマスター行を削除。</summary>
        Public Function Fncミックス_削除_NIS() As Boolean
            Return fnc実行("DELETE FROM M_MIXMT WHERE KAISYA = :KAISYA AND CD = :CD", prm("KAISYA", mintKAISYA), prm("CD", mintCD))
        End Function

        '書込む項目：mbln有効 の 4～14 と更新情報
        Private Function fnc書込項目() As List(Of OracleParameter)
            Dim lst As New List(Of OracleParameter)
            With mudtMIXMT(0)
                ' Order must match mstr項目: element i - 4 holds item i, e.g. item 5 is STRDATE.
                Dim objVal() As Object = {.mstrNM, .mintSTRDATE, .mintSTRTIME, .mintENDDATE, .mintENDTIME,
                                          .mintKOSU1, .mintKIN1, .mintKOSU2, .mintKIN2, .mintKOSU3, .mintKIN3}
                For i As Integer = 4 To 14
                    If mbln有効(i) Then lst.Add(prm(mstr項目(i - 4), objVal(i - 4)))
                Next
                lst.Add(prm("TANTO", CInt(mlngTANTO)))
                ' Stamped from the local clock, not from the database time in pfcGetSysdate.
                lst.Add(prm("KOSDATE", CInt(Format(Now, "yyyyMMdd"))))
                lst.Add(prm("KOSTIME", CInt(Format(Now, "HHmmss"))))
                ' TNMTNO and PGMID come from mudtMIXMT(0), so the caller fills them before
                ' building the SQL.
                lst.Add(prm("TNMTNO", .mintTNMTNO))
                lst.Add(prm("PGMID", .mstrPGMID))
            End With
            Return lst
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
                ' The SQL text serves as the log location.
                subログ(strSQL, ex)
                Return False
            End Try
        End Function

        Private Sub subログ(ByVal strWhere As String, ByVal ex As Exception)
            ' With no mobjcommDB the error is dropped silently.
            If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力("clsMIXMT," & strWhere & "," & ex.Message)
        End Sub

    End Class

End Namespace
