''' <summary>
''' 商品情報
''' </summary>
Public Class SyohnInfo

    '行
    Public Property Line As Integer
    '商品コード
    Public Property SyohnCd As Long

    ''' <summary>
    ''' 商品クラス
    ''' </summary>
    ''' <param name="line">行</param>
    ''' <param name="syohnCd">商品コード</param>
    Public Sub New(ByVal line As Integer, ByVal syohnCd As Long)

        ' Me is required: VB ignores case, so bare Line would mean the parameter.
        Me.Line = line
        Me.SyohnCd = syohnCd

    End Sub

End Class
