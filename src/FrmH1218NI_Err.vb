''' <summary>
''' Shows values that the caller puts in the public fields, then records the user's choice in
''' mblnOutSyori before closing. The fields must be set before the form is shown, because the Shown
''' handler copies them into the labels.
''' </summary>
Public Class FrmH1218NI_Err

    Public mintTenpo As Integer
    Public mstrNM As String
    Public mintKin As Integer
    Public minttenpoB As Integer
    Public mintkinB As Integer
    Public mlngSyohn As Long

    ''' <summary>
    ''' Stays False if the form is closed any way other than Next.
    ''' </summary>
    Public mblnOutSyori As Boolean

    Private Sub FrmH1218NI_Err_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        lblSYOHN.Text = Format(mlngSyohn, "0")
        lblTENPO.Text = ""
        lblNM.Text = mstrNM
        lblKin.Text = Format(mintKin, "#,##0")
        lbltenpoB.Text = Format(minttenpoB, "0")
        ' The name label is filled by looking up minttenpoB.
        lbltenpoBNm.Text = ModH1218NI_Main.gFncTenpo_NM_Get(minttenpoB)
        lblKinB.Text = Format(mintkinB, "#,##0")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mblnOutSyori = False
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        mblnOutSyori = True
        Me.Close()
    End Sub

End Class
