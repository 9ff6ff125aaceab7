''' <summary>
''' 取込エラー情報
''' </summary>
Public Class ErrorInfo

    '行（並べ替えキー）
    Public Property key As Integer
    'メッセージ
    Public Property Message As String

    ''' <summary>
    ''' エラー情報クラス
    ''' </summary>
    ''' <param name="line">行</param>
    ''' <param name="message">メッセージ</param>
    Public Sub New(ByVal line As Integer, ByVal message As String)

        Me.key = line
        Me.Message = message

    End Sub

End Class
