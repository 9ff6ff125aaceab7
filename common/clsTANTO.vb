Imports Oracle.DataAccess.Client

Namespace clsTANTO

    ''' <summary>担当者マスター（M_TANTO）</summary>
    Public Class mclsTANTO

        ''' <summary>
        ''' Looks up one M_TANTO row by company and person code, and copies its name, password and
        ''' level into the public fields for the caller to read.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String = ""
        Public mintPassWord As Integer      '0 = パスワードなし
        Public mintLevel As Integer

        ''' <summary>会社 mintKAISYA・担当者 mlngCD があれば True、名称・パスワード・レベルを取る。</summary>
        Public Function fncTANTO_Check() As Boolean
            ' Outputs are cleared first, so a miss leaves the name empty and the password and
            ' level at 0, not the values from the last lookup.
            mstrTANTO_Name = ""
            mintPassWord = 0
            mintLevel = 0
            ' There is no Try here, so connection or query errors reach the caller; KAISYA and CD
            ' are added in placeholder order.
            Using cmd As New OracleCommand("SELECT NM, PASSWD, TLEVEL FROM M_TANTO WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
                cmd.Parameters.Add("KAISYA", mintKAISYA)
                cmd.Parameters.Add("CD", mlngCD)
                Using rdr = cmd.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mstrTANTO_Name = If(rdr.IsDBNull(0), "", CStr(rdr("NM")))
                    mintPassWord = CInt(rdr("PASSWD"))
                    mintLevel = CInt(rdr("TLEVEL"))
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
