' ヘッダーパネル：画面上部に画面名・プログラムID・バージョン・店舗・端末・担当者を表示する
Namespace cntHaedPanel
    ''' <summary>
    ''' A navy header strip. The owner fills mcntHP_NAME and calls mcntHP_Disp, which shows the
    ''' screen name at the left, and the program/version line and the store, terminal and person
    ''' line at the right edge.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        ' 0:画面名 1:プログラムID 2:バージョン 3:"店舗番号:" 4:店舗 5:"端末番号:" 6:端末 7:"担当者:" 8:担当者コード 9:担当者名
        Public mcntHP_NAME(9) As String

        Private mlblTitle As New Label With {.AutoSize = True, .Font = New Font(Font.FontFamily, 16, FontStyle.Bold)}
        Private mlblPgm As New Label With {.AutoSize = True, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
        Private mlblInfo As New Label With {.AutoSize = True, .Anchor = AnchorStyles.Top Or AnchorStyles.Right, .Font = New Font(Font.FontFamily, 11)}

        Public Sub New()
            BackColor = Color.Navy
            ForeColor = Color.White
            Height = 96
            mlblTitle.Location = New Point(8, 16)
            mlblInfo.Location = New Point(8, 60)
            Controls.AddRange(New Control() {mlblTitle, mlblPgm, mlblInfo})
            Call mcntHP_Init()
        End Sub

        ''' <summary>
        ''' Clears all ten slots; the labels show nothing new until the owner fills the slots and
        ''' calls mcntHP_Disp.
        ''' </summary>
        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            mlblTitle.Text = mcntHP_NAME(0)
            mlblPgm.Text = mcntHP_NAME(1) & "  " & mcntHP_NAME(2)
            ' The left edge comes from the current Width and the text's PreferredWidth, e.g. Width
            ' 1024 and text width 200 give x = 816; the right anchor keeps that gap on later
            ' resizes.
            mlblPgm.Location = New Point(Width - mlblPgm.PreferredWidth - 8, 8)
            mlblInfo.Text = mcntHP_NAME(3) & mcntHP_NAME(4) & "    " & mcntHP_NAME(5) & mcntHP_NAME(6) &
                            "    " & mcntHP_NAME(7) & mcntHP_NAME(8) & " " & mcntHP_NAME(9)
            ' 左下は画面の処理区分表示に使われるので右寄せにする
            mlblInfo.Location = New Point(Width - mlblInfo.PreferredWidth - 8, 60)
        End Sub

    End Class
End Namespace
