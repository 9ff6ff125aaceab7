Imports Oracle.DataAccess.Client

Namespace clsSSYOHN

    ''' <summary>送信商品（S_SYOHN）。この画面は接続を渡すだけ（書込みは clsSYOHN が行う）。</summary>
    Public Class mclsSSYOHN
        ''' <summary>
        ''' Holds only a connection and the common object; no method here touches S_SYOHN.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
