Imports Oracle.DataAccess.Client

Namespace clsSMIXMT

    ''' <summary>送信ミックスマッチ（S_MIXMT）。この画面は接続を渡すだけ（書込みは clsMIXMT が行う）。</summary>
    Public Class mclsSMIXMT
        ''' <summary>
        ''' Holds only a connection and the common object; no method here touches S_MIXMT.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
