Imports Oracle.DataAccess.Client

Namespace clsSNAME

    ''' <summary>その他名称マスター（M_SNAME）</summary>
    Public Class mclsSNAME

        Public Structure SNAME_Data
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mstrNM As String
            Public mdecVALUE1 As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' Only element 0 is used: its key is read and NM and VALUE1 are filled.
        ''' </summary>
        Public mudtSNAME(0) As SNAME_Data

        ''' <summary>mudtSNAME(0) の会社・主・副で名称と VALUE1 を取る。無いときは False。</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                ' Parameters go in placeholder order because ODP.NET binds by position by default.
                Using cmd As New OracleCommand("SELECT NM, VALUE1 FROM M_SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", mcnnMate)
                    cmd.Parameters.Add("KAISYA", .mintKAISYA)
                    cmd.Parameters.Add("MAIN", .mintMAIN)
                    cmd.Parameters.Add("SUB", .mlngSUB)
                    ' No Try here: query errors reach the caller.
                    Using rdr = cmd.ExecuteReader()
                        ' With no row the method returns False and leaves NM and VALUE1 as they
                        ' were.
                        If Not rdr.Read() Then Return False
                        ' Column 0 is NM, so a NULL name becomes "".
                        .mstrNM = If(rdr.IsDBNull(0), "", CStr(rdr("NM")))
                        .mdecVALUE1 = CDec(rdr("VALUE1"))
                    End Using
                End Using
            End With
            Return True
        End Function

    End Class

End Namespace
