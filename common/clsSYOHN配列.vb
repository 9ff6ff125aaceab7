Imports Oracle.DataAccess.Client

Namespace clsSYOHN配列

    ''' <summary>複数店舗・複数商品のミックスマッチ番号と更新情報を商品マスターへ書く（配列 0 ～ gintMax - 1）。</summary>
    Public Class mclsSYOHN配列

        ''' <summary>
        ''' Writes a mix-match number and an update stamp (HENDATE, KOSDATE, KOSTIME, TNMTNO, PGMID)
        ''' onto many M_SYOHN rows in one pass, each row keyed by company, store and code. The
        ''' caller sizes the parallel arrays with SubSyohn配列_ReDim and fills slot i of every array
        ''' for the same row. It then sets gintMax to the number of filled slots, sets mcnnMate and
        ''' an open mtrnOracle, and calls FncSyohn_UpDate配列_H1218NI. Commit or rollback is left to
        ''' whoever owns mtrnOracle.
        ''' </summary>
        Public mintKAISYA() As Integer
        Public mintTENPO() As Integer
        Public mlngCD() As Long
        Public mintMIX() As Integer
        Public mintHENDATE() As Integer
        Public mintKOSDATE() As Integer
        Public mintKOSTIME() As Integer
        Public mintTNMTNO() As Integer
        Public mstrPGMID() As String

        ''' <summary>
        ''' Number of filled slots; only indices 0 to gintMax - 1 are written, so it must not exceed
        ''' the array length.
        ''' </summary>
        Public gintMax As Integer
        '自動実行（このクラスは画面を出さない）
        Public gblnAutoRun As Boolean

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction

        ''' <summary>
        ''' ReDim(intMax) gives intMax + 1 slots (0 to intMax) and drops earlier contents, e.g.
        ''' intMax 3 gives four slots.
        ''' </summary>
        Public Sub SubSyohn配列_ReDim(ByVal intMax As Integer)
            ReDim mintKAISYA(intMax)
            ReDim mintTENPO(intMax)
            ReDim mlngCD(intMax)
            ReDim mintMIX(intMax)
            ReDim mintHENDATE(intMax)
            ReDim mintKOSDATE(intMax)
            ReDim mintKOSTIME(intMax)
            ReDim mintTNMTNO(intMax)
            ReDim mstrPGMID(intMax)
        End Sub

        ''' <summary>0 ～ gintMax - 1 の商品に MIX と更新情報を書く（mtrnOracle 内）。失敗は False。</summary>
        Public Function FncSyohn_UpDate配列_H1218NI() As Boolean
            Dim i As Integer
            Try
                ' With gintMax 0 the loop is skipped and True is returned; a key that matches no
                ' row updates nothing and is not counted as a failure.
                For i = 0 To gintMax - 1
                    Using cmd As New OracleCommand("UPDATE M_SYOHN SET MIX = :MIX, HENDATE = :HENDATE, KOSDATE = :KOSDATE, KOSTIME = :KOSTIME," &
                                                   " TNMTNO = :TNMTNO, PGMID = :PGMID WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD", mcnnMate)
                        cmd.Transaction = mtrnOracle
                        ' Parameters are added in the same order as the placeholders; ODP.NET
                        ' binds by position unless BindByName is set, so keep the two orders in
                        ' step.
                        With cmd.Parameters
                            .Add("MIX", mintMIX(i))
                            .Add("HENDATE", mintHENDATE(i))
                            .Add("KOSDATE", mintKOSDATE(i))
                            .Add("KOSTIME", mintKOSTIME(i))
                            .Add("TNMTNO", mintTNMTNO(i))
                            .Add("PGMID", mstrPGMID(i))
                            .Add("KAISYA", mintKAISYA(i))
                            .Add("TENPO", mintTENPO(i))
                            .Add("CD", mlngCD(i))
                        End With
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                Return True
            Catch ex As Exception
                ' The log line carries the failing index, e.g. a failure on the third item logs
                ' "clsSYOHN配列,2,<message>"; rows updated before it stay in the transaction.
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力("clsSYOHN配列," & i & "," & ex.Message)
                Return False
            End Try
        End Function

    End Class

End Namespace
