Imports Oracle.DataAccess.Client

Namespace clsTENPO

    ''' <summary>店舗マスター（M_TENPO）</summary>
    Public Class mclsTENPO

        ''' <summary>
        ''' Reads M_TENPO for one company. fncTENPO_Check confirms one store by code mintCD and
        ''' keeps its name, and fncSQL_DataTable_Index_Get lists every store of that company into a
        ''' DataTable the caller supplies. Both use the caller's mcnnMate and need mintKAISYA set
        ''' before the call, and the check also needs mintCD. TENPO_Data holds one store's key and
        ''' name.
        ''' </summary>
        Public Structure TENPO_Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mstrNM As String
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer
        Public mintCD As Integer
        ''' <summary>
        ''' One-element array; only slot 0 is filled, and only on a successful check.
        ''' </summary>
        Public mudtTENPO(0) As TENPO_Data
        Public mstrTENPO_Name As String = ""

        ''' <summary>会社 mintKAISYA・店舗 mintCD があれば True、名称を mstrTENPO_Name と mudtTENPO(0) へ。</summary>
        Public Function fncTENPO_Check() As Boolean
            mstrTENPO_Name = ""
            Using cmd As New OracleCommand("SELECT NM FROM M_TENPO WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
                cmd.Parameters.Add("KAISYA", mintKAISYA)
                cmd.Parameters.Add("CD", mintCD)
                Using rdr = cmd.ExecuteReader()
                    ' On a miss the name stays empty and mudtTENPO(0) keeps whatever the previous
                    ' successful check put there.
                    If Not rdr.Read() Then Return False
                    mstrTENPO_Name = If(rdr.IsDBNull(0), "", CStr(rdr("NM")))
                End Using
            End Using
            With mudtTENPO(0)
                .mintKAISYA = mintKAISYA
                .mintCD = mintCD
                .mstrNM = mstrTENPO_Name
            End With
            Return True
        End Function

        ''' <summary>会社 mintKAISYA の全店舗の CD・NM を dt へ（店舗順）。1 件以上で True。</summary>
        Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
            Using cmd As New OracleCommand("SELECT CD, NM FROM M_TENPO WHERE KAISYA = :KAISYA ORDER BY CD", mcnnMate)
                cmd.Parameters.Add("KAISYA", mintKAISYA)
                ' Fill adds rows to dt without clearing it and returns the number added, so a
                ' company with no stores gives False.
                Return New OracleDataAdapter(cmd).Fill(dt) > 0
            End Using
        End Function

    End Class

End Namespace
