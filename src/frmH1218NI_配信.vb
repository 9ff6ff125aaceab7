' Shows a grid of stores bound to a caller-supplied table and lets the user tick stores with
' buttons or function keys. On confirm, it copies the ticked store codes into shared module arrays
' and asks the product object to load check rows for those stores and the shared product list. It
' then compares each product's price against each selected store's row. The caller must set
' mdtbInTenpo before the form loads. Success is signalled only by mblnOutFlag becoming True before
' close; cancelling sets DialogResult to Cancel instead.
Option Strict On
Option Explicit On

''' <summary>
''' 配信店舗設定画面クラス
''' </summary>
''' <remarks></remarks>
Public Class frmH1218NI_配信
    Inherits System.Windows.Forms.Form

    Public mintInTenpo As Integer
    ''' <summary>
    ''' Must be assigned before Load, which binds it to the grid and reads its row count. The grid
    ''' also needs "SEL" and "CD" columns and at least three columns in all.
    ''' </summary>
    Public mdtbInTenpo As DataTable
    ''' <summary>
    ''' Becomes True only when fnc実行処理 succeeds via F12 or cmdSelect; every other way of closing
    ''' leaves it False.
    ''' </summary>
    Public mblnOutFlag As Boolean = False
    ''' <summary>
    ''' Inserted into the title, the third column's header and the empty-selection message.
    ''' </summary>
    Dim mstr店舗 As String = "店舗"
    ''' <summary>
    ''' フォーム初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmH1218NI_配信_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            ' The caption copies the label so both show the same text.
            Me.lblTITLE.Text = "配信" + mstr店舗 + "設定"
            .Text = .lblTITLE.Text
        End With
        With dgvBody
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
            .DataSource = mdtbInTenpo
            ' More than ten rows gives a third column 16 pixels narrower. For example, 11 rows
            ' yields 230 and exactly 10 rows yields 246.
            If 10 < mdtbInTenpo.Rows.Count Then
                .Columns(2).Width = 230
            Else
                .Columns(2).Width = 246
            End If
            .Columns(2).HeaderText = mstr店舗 + "名称*"

        End With
        Me.Height = 480



    End Sub
    Private Sub frmH1218NI_配信_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Every row starts ticked, so by default all stores are selected.
        Call subProc_全選択() '項目初期表示

    End Sub

    ''' <summary>
    ''' フォームキーダウン時処理
    ''' </summary>
    ''' <remarks>キーダウン時に実行されます。</remarks>
    Private Sub frmH1218NI_配信_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each key acts only while its matching button is visible, so hiding a button also
        ' disables its key.
        Select Case e.KeyCode
            Case Keys.F1 ' F1キー
                If Me.cmdExit.Visible = True Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Call Me.Close()
                End If
            Case Keys.F5 ' F5キー
                If Me.cmd全選択.Visible = True Then
                    Call subProc_全選択()
                End If
            Case Keys.F6    'F6キー
                If Me.cmd全解除.Visible = True Then
                    Call subProc_全解除()
                End If
            Case Keys.F7 ' F7キー
                '処理なし
            Case Keys.F8 ' F8キー
                '処理なし
            Case Keys.F9 ' F9キー
                '処理なし
            Case Keys.F11 ' F11キー
                '処理なし
            Case Keys.F12 ' F12キー
                ' Same path as cmdSelect_Click: the flag is set and the form closed only on
                ' success.
                If Me.cmdSelect.Visible = True Then
                    If fnc実行処理() = True Then
                        mblnOutFlag = True
                        Call Me.Close()
                    End If
                End If
        End Select

    End Sub
    ''' <summary>
    ''' 戻る処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' 全選択処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmd全選択_Click(sender As System.Object, e As System.EventArgs) Handles cmd全選択.Click
        Call subProc_全選択()
    End Sub

    ''' <summary>
    ''' 全解除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmd全解除_Click(sender As System.Object, e As System.EventArgs) Handles cmd全解除.Click
        Call subProc_全解除()
    End Sub

    ''' <summary>
    ''' 設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdSelect_Click(sender As System.Object, e As System.EventArgs) Handles cmdSelect.Click

        If fnc実行処理() = True Then
            mblnOutFlag = True
            Call Me.Close()
        End If

    End Sub


    Private Sub subChangeState(mode As Integer)

    End Sub

    ''' <summary>
    ''' 全選択処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subProc_全選択()
        '全店舗を選択
        For i = 0 To Me.dgvBody.RowCount - 1
            ' Sets the "SEL" cell of every row; an empty grid does nothing.
            dgvBody.Rows(i).Cells("SEL").Value = True
        Next
    End Sub
    ''' <summary>
    ''' 全解除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subProc_全解除()
        '全店舗の選択を解除
        For i = 0 To Me.dgvBody.RowCount - 1
            dgvBody.Rows(i).Cells("SEL").Value = False
        Next
    End Sub
    ''' <summary>
    ''' Returns True only if the user confirms (when prompting is on), at least one store is ticked,
    ''' the check table loads, and no price check fails.
    ''' </summary>
    Private Function fnc実行処理() As Boolean
        Dim strMessage As String = ""
        Dim strKakutei As String = ""
        Dim intAns As Integer
        ' Values other than 1 or 2 leave the label empty, so the prompt shows only the trailing
        ' question.
        Select Case ModH1218NI_Main.gint処理区分
            Case 1
                strKakutei = "　新規登録処理　"
            Case 2
                strKakutei = "　変更登録処理　"
        End Select

        If ModH1218NI_Main.gblnIni実行chk = True Then
            strMessage = strKakutei & "を実行してもよろしいですか？　"

            intAns = MessageBox.Show(strMessage, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Declining exits before the shared store arrays are touched.
            If intAns = DialogResult.No Then
                Return False
            End If
        End If
        ' Must run before the count test because it resets and rebuilds gintT_Max.
        Call subTENPO_Get()
        If ModH1218NI_Main.gintT_Max = 0 Then
            strMessage = "配信" + mstr店舗 + "が選択されていません。"
            MessageBox.Show(strMessage, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If FncTenpo_Kingaku_Check_Main() = True Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' 選択された対象店舗を取得する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subTENPO_Get()
        With Me
            ModH1218NI_Main.gintT_Max = 0
            ' Empties the array; the loop then grows it one slot per ticked row so that indexes
            ' start at 1 and slot 0 stays unused.
            ReDim ModH1218NI_Main.gudtT_CD(-1)
            Dim i As Integer
            Dim omyRow As System.Windows.Forms.DataGridViewRow
            For i = 0 To .dgvBody.RowCount - 1
                omyRow = .dgvBody.Rows(i)
                If CType(omyRow.Cells("SEL").Value, Boolean) = True Then
                    ModH1218NI_Main.gintT_Max = ModH1218NI_Main.gintT_Max + 1
                    ReDim Preserve ModH1218NI_Main.gudtT_CD(ModH1218NI_Main.gintT_Max)
                    ' Two ticked rows with codes 101 and 205 give gudtT_CD(1)=101, gudtT_CD(2)=205
                    ' and gintT_Max=2.
                    ModH1218NI_Main.gudtT_CD(ModH1218NI_Main.gintT_Max) = CType(omyRow.Cells("CD").Value, Integer)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' 店舗選択の処理
    ''' </summary>
    ''' <param name="intTenpo"></param>
    ''' <remarks></remarks>
    Private Sub sub店舗選択(ByVal intTenpo As Integer)
        ' Ticks only the first row whose "CD" equals intTenpo and refreshes the grid; with no
        ' match, nothing changes.
        Dim i As Integer
        Dim omyRow As System.Windows.Forms.DataGridViewRow
        With Me
            For i = 0 To .dgvBody.RowCount - 1
                omyRow = .dgvBody.Rows(i)
                If CType(omyRow.Cells("CD").Value, Integer) = intTenpo Then
                    .dgvBody.Rows(i).Cells("SEL").Value = True
                    .dgvBody.Refresh()
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Function FncTenpo_Kingaku_Check_Main() As Boolean
        Dim blnFlag As Boolean = True

        ' If loading the check table fails, the price comparison is skipped and False is returned.
        If FncgdtbCheck_Get() = True Then
            If FncTenpo_Kingaku_Check() = True Then
            Else
                blnFlag = False
            End If
        Else
            blnFlag = False
        End If
        Return blnFlag
    End Function

    Private Function FncgdtbCheck_Get() As Boolean
        Dim blnFlag As Boolean = True
        Dim strT_CD As String = ""
        Dim strS_CD As String = ""
        Dim i As Integer

        ' Clears rows left from an earlier run before the reload.
        gdtbCheck.Clear()

        ' Joins store codes into a comma list starting from index 1, for example "101,205". Zero
        ' stores gives an empty string, but fnc実行処理 stops before reaching here in that case.
        For i = 1 To gintT_Max
            If i = 1 Then
                strT_CD = Format(gudtT_CD(i), "0")
            Else
                strT_CD = strT_CD & "," & Format(gudtT_CD(i), "0")
            End If
        Next i
        ' Joins product JAN codes from gudtS_CD the same way.
        For i = 1 To gintS_Max
            If i = 1 Then
                strS_CD = Format(gudtS_CD(i).lngJAN, "0")
            Else
                strS_CD = strS_CD & "," & Format(gudtS_CD(i).lngJAN, "0")
            End If
        Next i

        With gobjSyohn
            .mintKaisya = gintIni会社
            ' The product object fills gdtbCheck for these stores and products under the current
            ' company, and its result becomes this function's result.
            blnFlag = .Fnc商品チェック_NIS(gdtbCheck, strT_CD, strS_CD)
        End With

        Return blnFlag

    End Function

    Private Function FncTenpo_Kingaku_Check() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim intMotoTenpo As Integer = 0
        Dim blnFlag As Boolean = True

        For i = 1 To gintT_Max
            intMotoTenpo = gudtT_CD(i)
            ' The store equal to gintM_Tenpo is not checked. With stores 101 (equal to
            ' gintM_Tenpo) and 205 and three products, only 205 is tested, with up to three calls.
            If intMotoTenpo = gintM_Tenpo Then
            Else
                For j = 1 To gintS_Max
                    If Not FncSyohn_Kingaku_check(intMotoTenpo, j) Then
                        blnFlag = False
                        Exit For
                    End If
                Next j
            End If
            ' The first failing product ends both loops.
            If Not blnFlag Then Exit For
        Next i

        FncTenpo_Kingaku_Check = blnFlag

    End Function


    Private Function FncSyohn_Kingaku_check(ByVal intTenpo As Integer, ByVal intS As Integer) As Boolean

        Dim lngJAN As Long
        Dim strSyohMei As String
        Dim intBaika As Integer
        Dim intbaika_bk As Integer
        Dim strMsg As String
        Dim strKey(1) As Object
        Dim drFind As DataRow
        Dim intKbn As Integer
        Dim intUriTax As Integer
        Dim blnFlag As Boolean = True

        Dim objErr As FrmH1218NI_Err

        '商品諸々表示用
        lngJAN = gudtS_CD(intS).lngJAN
        strSyohMei = gudtS_CD(intS).strNM
        intBaika = gudtS_CD(intS).intUkin

        '店舗マスタにあるかどうかのチェック
        strMsg = ""
        strKey(0) = intTenpo
        strKey(1) = lngJAN

        ' The two-part key requires gdtbCheck's primary key to be store then JAN, in that order.
        ' No row means the product has no entry for that store, and the check passes.
        drFind = gdtbCheck.Rows.Find(strKey)
        If drFind Is Nothing Then
        Else
            '削除フラグchk

            If gintM_Cd = CType(drFind.Item("MIX"), Integer) Then
                intKbn = 0
            Else
                intKbn = CType(drFind.Item("ENDDATE"), Integer)
            End If

            ' An ENDDATE on or after today's yyyyMMdd number means the entry is still in use, so
            ' the process is halted with a message.
            If intKbn >= CType(Format(Now, "yyyyMMdd"), Integer) Then
                strMsg = strMsg & "店舗 : " & Format(intTenpo, "0") & vbCrLf
                strMsg = strMsg & "商品 : " & Format(lngJAN, "0") & vbCrLf & vbCrLf
                strMsg = strMsg + "        すでに使用されています。 処理を中止します。"

                MsgBox(strMsg, MsgBoxStyle.OkOnly, "処理中止")
                blnFlag = False
                ' Exit Function returns the function's own value, which has not been assigned yet
                ' and so is False.
                Exit Function
            End If

            '税率のチェック
            intUriTax = CType(drFind.Item("URITAX"), Integer)
            ' Tax class 9 defers to the URITAX_BMN column.
            If intUriTax = 9 Then intUriTax = CType(drFind.Item("URITAX_BMN"), Integer)
            ' When gintZeiHyoji is 1, classes 0 and 1 compare against UKINS. Otherwise only class
            ' 1 does, and every other class compares against UKIN.
            If gintZeiHyoji = 1 Then
                If intUriTax = 1 Or intUriTax = 0 Then
                    intbaika_bk = CType(drFind.Item("UKINS"), Integer)
                Else
                    intbaika_bk = CType(drFind.Item("UKIN"), Integer)
                End If
            Else
                If intUriTax = 1 Then
                    intbaika_bk = CType(drFind.Item("UKINS"), Integer)
                Else
                    intbaika_bk = CType(drFind.Item("UKIN"), Integer)
                End If
            End If
            ' A price mismatch opens FrmH1218NI_Err modally, and its mblnOutSyori decides whether
            ' processing continues.
            If Not intBaika = intbaika_bk Then
                objErr = New FrmH1218NI_Err
                With objErr
                    .mintTenpo = gintM_Tenpo
                    .mstrNM = strSyohMei
                    .mintKin = intBaika
                    .minttenpoB = intTenpo
                    .mintkinB = intbaika_bk

                    .mlngSyohn = lngJAN

                    .ShowDialog()
                    blnFlag = .mblnOutSyori
                    .Dispose()
                End With
            End If
        End If
        FncSyohn_Kingaku_check = blnFlag

    End Function

End Class
