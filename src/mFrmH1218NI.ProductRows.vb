' Manages the product detail grid mrsSYOHN: it locks or unlocks rows for the current processing
' mode, copies JAN codes into an array, merges products picked in a selection dialog into the
' grid, and validates JAN codes typed into the grid. The grid keeps one blank row at the end for
' new input, so several loops stop at RowCount - 2, and code that rebuilds or extends the grid
' appends that row again. Product and mix-match lookups share the objects gobjSyohn and gobjMixmt:
' record 0 is filled with company, store and code before each get call, and the result is read
' back from the same record, so it must be read before the next lookup overwrites it. Price
' columns take either the S-suffixed price fields or the plain ones, depending on gintZeiHyoji and
' the product's EffectiveUriTax.
Imports GrapeCity.Win.MultiRow

Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    'FunctionKEY用


#Region "明細クリア"
    ''' <summary>
    ''' Sets the delete checkbox and JAN editability on each row that has a JAN, according to
    ''' mint処理区分. In change mode the checkbox is cleared and made selectable and JAN is enabled. In
    ''' delete mode every such row is checked and locked. Any other mode leaves the rows untouched.
    ''' </summary>
    Private Sub subモード変更()

        Dim lngRow As Integer
        Dim lngForRow As Integer

        lngForRow = mrsSYOHN.RowCount
        mrsSYOHN.SuspendLayout()
        ' Stopping at RowCount - 2 leaves out the trailing blank entry row.
        For lngRow = 0 To lngForRow - 2
            If Convert.ToString(mrsSYOHN(lngRow, "JAN").Value) = "" Then
                Continue For
            End If
            Select Case mint処理区分
                Case 変更
                    mrsSYOHN(lngRow, "DELCHK").Value = False
                    mrsSYOHN(lngRow, "DELCHK").Selectable = True
                    mrsSYOHN(lngRow, "JAN").Enabled = True
                Case 削除
                    '削除/解除 を選択不能
                    mrsSYOHN(lngRow, "DELCHK").Value = True
                    mrsSYOHN(lngRow, "DELCHK").Selectable = False
                    mrsSYOHN(lngRow, "JAN").Enabled = False
            End Select
        Next lngRow
        mrsSYOHN.ResumeLayout()

    End Sub
#End Region

#Region "明細データ格納処理"
    ''' <summary>
    ''' Fills mudt格納 with one-based indices. ReDim(RowCount) creates indices 0 to RowCount, so with
    ''' 3 rows, grid rows 0, 1 and 2 go to indices 1, 2 and 3, and index 0 keeps its default. The
    ''' trailing blank row is copied as well.
    ''' </summary>
    Private Sub sub格納()

        Dim lngRow As Integer
        Dim lngCount As Integer
        Dim lngForRow As Integer
        lngCount = 0
        lngRow = 0
        lngForRow = mrsSYOHN.RowCount

        ReDim mudt格納(lngForRow)

        For lngRow = 0 To lngForRow - 1

            lngCount = lngRow + 1

            mudt格納(lngCount).mlngJAN = mrsSYOHN(lngRow, "JAN").Value

        Next
    End Sub
#End Region

#Region "主画面に商品を反映する"

    ''' <summary>
    ''' Opens the selection dialog with store, company, lock setting and DB connection. If products
    ''' come back, it rebuilds the grid: first the existing rows with a nonzero JAN, in grid order,
    ''' then each selected product that is not already shown, priced by a fresh gobjSyohn lookup.
    ''' The blank entry row is appended last.
    ''' </summary>
    Private Sub sub商品選択処理()

        Dim i As Syohn_Data
        Dim datHOME As List(Of Syohn_Data)

        Dim rintRow As Integer
        Dim rintRowMax As Integer
        Dim rlngJAN As Long
        Dim rBln As Boolean

        Dim dat主画面 As Syohn_Data

        With gFrmSyohn_Select_Dsp
            .mintSyohnTenpoLock = gintSyohnTenpoLock
            mint表示Syohn_Max = 0

            .mintInTENPO = mintTENPO
            .mintInKaisya = gintIni会社
            .CommDB = gobjCommDB
            .ShowDialog()
        End With

        ' mblnOutFlag False means the dialog returned nothing, so the display count is reset and
        ' the grid is left unchanged.
        If gFrmSyohn_Select_Dsp.mblnOutFlag = False Then
            MsgBox("表示対象データが設定されていません")
            mint表示Syohn_Max = 0
            Exit Sub
        End If

        mint表示Syohn_Max = gFrmSyohn_Select_Dsp.mintOutSYOHN_Max

        If mint表示Syohn_Max = 0 Then
            Exit Sub
        End If

        datHOME = New List(Of Syohn_Data) '※★仮

        '行数取得
        For rintRow = 0 To mrsSYOHN.RowCount - 2

            i = New Syohn_Data '初期化

            rlngJAN = 0
            rlngJAN = mrsSYOHN(rintRow, "JAN").Value

            If rlngJAN = 0 Then
                Continue For
            Else

                i.lngCD = mrsSYOHN(rintRow, "JAN").Value

                i.strSYOHNNM = mrsSYOHN(rintRow, "SYOHNNM").Value
                i.intBUMON = mrsSYOHN(rintRow, "BUMON").Value

                ' Existing rows keep the prices already shown and are not looked up again.
                i.decDKIN = mrsSYOHN(rintRow, "DKINS").Value
                i.decUKIN = mrsSYOHN(rintRow, "UKINS").Value

                datHOME.Add(i)
            End If

        Next rintRow

        '選択商品データ分ループ（重複チェックしながらdatHOMEに追加）
        For rintRowMax = 0 To UBound(gFrmSyohn_Select_Dsp.mudtOutSYOHN)

            '重複チェック
            If fnc商品重複CHK(gFrmSyohn_Select_Dsp.mudtOutSYOHN(rintRowMax).lngCD) Then

                ' The duplicate check reads the grid, which is not changed until after this loop,
                ' so only codes already on screen are skipped.
                dat主画面 = New Syohn_Data '初期化

                dat主画面.lngCD = gFrmSyohn_Select_Dsp.mudtOutSYOHN(rintRowMax).lngCD
                dat主画面.strSYOHNNM = gFrmSyohn_Select_Dsp.mudtOutSYOHN(rintRowMax).strSYOHNNM
                dat主画面.intBUMON = gFrmSyohn_Select_Dsp.mudtOutSYOHN(rintRowMax).intBUMON

                ' Shrinking mudtSYOHN to one record leaves only this product's key for fnc商品_get.
                ReDim gobjSyohn.mudtSYOHN(0)

                gobjSyohn.mudtSYOHN(0).mintKAISYA = gintIni会社
                gobjSyohn.mudtSYOHN(0).mintTENPO = mintTENPO
                gobjSyohn.mudtSYOHN(0).mlngCD = gFrmSyohn_Select_Dsp.mudtOutSYOHN(rintRowMax).lngCD

                rBln = gobjSyohn.fnc商品_get()

                ' When gintZeiHyoji is 1, an EffectiveUriTax of 0 or 1 selects the S fields.
                ' Otherwise only 1 selects them, and every other value uses the plain fields. For
                ' example, EffectiveUriTax 0 gives DKINS/UKINS under display setting 1 and
                ' DKIN/UKIN under any other setting.
                If gintZeiHyoji = 1 Then
                    '税込
                    If gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 1 Or gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 0 Then
                        dat主画面.decDKIN = gobjSyohn.mudtSYOHN(0).mdecDKINS
                        dat主画面.decUKIN = gobjSyohn.mudtSYOHN(0).mdecUKINS
                    Else
                        dat主画面.decDKIN = gobjSyohn.mudtSYOHN(0).mdecDKIN
                        dat主画面.decUKIN = gobjSyohn.mudtSYOHN(0).mdecUKIN
                    End If
                Else
                    '税抜
                    If gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 1 Then
                        dat主画面.decDKIN = gobjSyohn.mudtSYOHN(0).mdecDKINS
                        dat主画面.decUKIN = gobjSyohn.mudtSYOHN(0).mdecUKINS
                    Else
                        dat主画面.decDKIN = gobjSyohn.mudtSYOHN(0).mdecDKIN
                        dat主画面.decUKIN = gobjSyohn.mudtSYOHN(0).mdecUKIN
                    End If
                End If

                datHOME.Add(dat主画面)

            End If

        Next rintRowMax


        '初期化
        mrsSYOHN.ClearSelection()
        ' RowCount = 0 also removes the blank entry row, which is added back after the loop.
        mrsSYOHN.RowCount = 0

        ' Pairs each item with its position in datHOME, and that position is used as the grid row
        ' index.
        Dim datLinq = datHOME.Select(Function(datTemp, intIdx) New With {.Idx = intIdx, .Dt = datTemp})

        For Each iPair In datLinq
            dat主画面 = iPair.Dt

            If dat主画面.lngCD = 0 Then
                Continue For
            Else
                '商品データを追加
                mrsSYOHN.RowCount += 1

                ' Each written item first grows the grid by one row, so row Idx exists when every
                ' earlier item was written too.
                mrsSYOHN(iPair.Idx, "JAN").Value = dat主画面.lngCD
                mrsSYOHN(iPair.Idx, "SYOHNNM").Value = dat主画面.strSYOHNNM
                mrsSYOHN(iPair.Idx, "BUMON").Value = dat主画面.intBUMON
                mrsSYOHN(iPair.Idx, "DKINS").Value = dat主画面.decDKIN
                mrsSYOHN(iPair.Idx, "UKINS").Value = dat主画面.decUKIN
            End If

        Next

        mrsSYOHN.RowCount += 1    '最終行（新規行）追加

    End Sub

    ''' <summary>
    ''' Returns False on the first row whose JAN equals lngCD and True if no row matches. The scan
    ''' includes the trailing blank row.
    ''' </summary>
    Private Function fnc商品重複CHK(lngCD As Long) As Boolean

        Dim rintNowRow As Integer
        Dim rintForRow As Integer

        rintForRow = mrsSYOHN.RowCount   '表示行数（ループ回数）取得
        rintNowRow = 0

        For rintNowRow = 0 To rintForRow - 1

            If lngCD = CLng(mrsSYOHN(rintNowRow, "JAN").Value) Then
                Return False
            End If

        Next

        Return True

    End Function


#End Region


#Region "商品検索実行関数"
    ''' <summary>
    ''' Looks up lngJAN for the current row and applies the mix-match rule. If the product exists,
    ''' it fills the name, department and price cells. If it does not, it shows a warning and blanks
    ''' those cells. Returns whether the product exists and was accepted.
    ''' </summary>
    Private Function fnc商品検索(lngJAN As Long, sender As Object) As Boolean
        Dim bln有商品 As Boolean = False
        Dim lngStart日付 As Integer
        Dim lngStart時間 As Integer
        Dim lngEnd日付 As Integer
        Dim lngEnd時間 As Integer
        Dim intTEnpo As Integer
        Dim intNowRow As Integer

        intNowRow = mrsSYOHN.CurrentRow.Index
        intTEnpo = txtTENPO.Text
        lngStart日付 = Replace(Trim(txt適用日付.Text), "/", "")

        ' Removing the colon and multiplying by 100 turns "09:15" into 915 * 100 = 91500. CInt
        ' needs non-empty numeric text.
        lngStart時間 = CInt(Replace(Trim(txt適用時間.Text), ":", "")) * 100  '日付指定があった場合は開始時間まで

        lngEnd日付 = Replace(Trim(txt適用戻日.Text), "/", "")
        ' The end time gets 59 added, so "09:15" becomes 91559.
        lngEnd時間 = CInt(Replace(Trim(txt適用戻時間.Text), ":", "")) * 100 + 59
        'ここに商品検索処理
        gobjSyohn.sub商品_Clear_All()
        ' sub商品_Clear_All runs before the key fields are set, so no values remain from the
        ' previous lookup.
        With gobjSyohn.mudtSYOHN(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = mintTENPO
            .mlngCD = lngJAN
            bln有商品 = gobjSyohn.fnc商品_get()
            ' A product passes this check only if it is free (0) or already belongs to this bundle
            ' (mintCD). Any other bundle number goes to fncミックス終了CHK.
            If .mintMIX = mintCD Or .mintMIX = 0 Then
            Else
                ' A True result means the other bundle has ended and the product may be taken.
                ' False stops here, and fncミックス終了CHK has already warned and blanked the row.
                If fncミックス終了CHK() Then ''■■■■仮対応
                Else
                    Return False
                End If
            End If

            If bln有商品 Then

                With gobjSyohn.mudtSYOHN(0)

                    mrsSYOHN(intNowRow, "SYOHNNM").Value = .mstrNM
                    mrsSYOHN(intNowRow, "BUMON").Value = .mintBUMON

                    If gintZeiHyoji = 1 Then
                        If .EffectiveUriTax = 1 Or .EffectiveUriTax = 0 Then
                            mrsSYOHN(intNowRow, "DKINS").Value = .mdecDKINS
                            mrsSYOHN(intNowRow, "UKINS").Value = .mdecUKINS
                        Else
                            mrsSYOHN(intNowRow, "DKINS").Value = .mdecDKIN
                            mrsSYOHN(intNowRow, "UKINS").Value = .mdecUKIN
                        End If
                    Else
                        If .EffectiveUriTax = 1 Then
                            mrsSYOHN(intNowRow, "DKINS").Value = .mdecDKINS
                            mrsSYOHN(intNowRow, "UKINS").Value = .mdecUKINS
                        Else
                            mrsSYOHN(intNowRow, "DKINS").Value = .mdecDKIN
                            mrsSYOHN(intNowRow, "UKINS").Value = .mdecUKIN
                        End If
                    End If

                End With
            Else
                ' On an unknown code the display cells are reset to empty text and zeros, and the
                ' function returns False.
                MsgBox("入力された商品コードは存在しません。" & vbCrLf & vbCrLf, , "警告")
                mrsSYOHN(intNowRow, "SYOHNNM").Value = ""
                mrsSYOHN(intNowRow, "BUMON").Value = 0

                mrsSYOHN(intNowRow, "DKINS").Value = 0
                mrsSYOHN(intNowRow, "UKINS").Value = 0
                bln有商品 = False
            End If

        End With
        Return bln有商品
    End Function
    ''' <summary>
    ''' Looks up the mix-match whose number is the product's mintMIX. Returns True only when that
    ''' record exists and its mintENDDATE is before today. Dates compare as yyyyMMdd integers, so a
    ''' later date is always a larger number. If the bundle has not ended, it warns and blanks the
    ''' row. If no record is found, it returns False without a message.
    ''' </summary>
    Private Function fncミックス終了CHK() As Boolean
        Dim rIntMIXNo As Integer
        Dim ret As Boolean = True
        rIntMIXNo = gobjSyohn.mudtSYOHN(0).mintMIX
        Dim i_intNowRow As Integer

        i_intNowRow = mrsSYOHN.CurrentRow.Index

        With gobjMixmt
            .subミックスマッチ_Clear_All()
            .mudtMIXMT(0).mintKAISYA = gintIni会社
            .mudtMIXMT(0).mintTENPO = mintTENPO
            .mudtMIXMT(0).mintCD = rIntMIXNo

            If .fncミックスマッチ_get Then
                If .mudtMIXMT(0).mintENDDATE < CInt(Format$(Now, "yyyyMMdd")) Then
                Else
                    MsgBox("すでに、ﾐｯｸｽﾏｯﾁ番号 : " & Format$(rIntMIXNo, "0") & " にて使用されています。", , "商品エラー")
                    With mrsSYOHN

                        .Item(i_intNowRow, "SYOHNNM").Value = vbNullString
                        .Item(i_intNowRow, "BUMON").Value = vbNullString

                        .Item(i_intNowRow, "DKINS").Value = vbNullString
                        .Item(i_intNowRow, "UKINS").Value = vbNullString
                    End With
                    Return False
                End If
            Else
                ' When no mix-match record is found, the product is rejected.
                ret = False
            End If

        End With
        Return ret
    End Function

    ''' <summary>
    ''' Checks lngWorkCD against every row except intNowRow, including the blank row. On the first
    ''' match it shows the duplicated code and returns False.
    ''' </summary>
    Private Function fncJANCode_Chk(lngWorkCD As Long, intNowRow As Integer) As Boolean

        Dim rintNowRow As Integer
        Dim rintForRow As Integer


        rintForRow = mrsSYOHN.RowCount   '表示行数（ループ回数）取得
        rintNowRow = 0

        For rintNowRow = 0 To rintForRow - 1
            If intNowRow <> rintNowRow Then
                If lngWorkCD = CLng(mrsSYOHN(rintNowRow, "JAN").Value) Then
                    MsgBox("商品コード" & CStr(mrsSYOHN(rintNowRow, "JAN").Value) & _
                           "が重複しています。" & vbCrLf & vbCrLf, , "警告")
                    Return False
                End If
            End If
        Next

        Return True


    End Function

    ''' <summary>
    ''' Returns True whenever the grid has at least one row.
    ''' </summary>
    Private Function fnc商品表CHK() As Boolean

        Dim rintNowRow As Integer

        rintNowRow = mrsSYOHN.RowCount   '表示行数（ループ回数）取得

        If rintNowRow = 0 Then
            Return False
        Else
            Return True
        End If

    End Function


#End Region

#Region "マルチロウCellValidatingイベント"
    ''' <summary>
    ''' Runs only in new or change mode and only for the JAN cell. A found and accepted code is
    ''' checked for duplicates. A duplicate cancels the move and blanks the row. A unique code on
    ''' the last row appends a new blank row. A rejected code cancels the move and may remove an
    ''' empty row that is not the last one.
    ''' </summary>
    Private Sub mrsSYOHN_CellValidating(sender As Object, e As CellValidatingEventArgs) Handles mrsSYOHN.CellValidating

        Dim rintNowRow As Integer
        Dim blnOK As Boolean
        Dim rstrCellName As String
        Dim rlngJAN As Long

        ' The row comes from CurrentRow, not from e.RowIndex.
        rintNowRow = mrsSYOHN.CurrentRow.Index       '参照している行取得
        rstrCellName = mrsSYOHN.CurrentCell.Name

        If mint処理区分 = 新規 Or mint処理区分 = 変更 Then
            If mrsSYOHN.CurrentCell.Name = "JAN" Then

                If e.FormattedValue Is Nothing Then
                    Exit Sub
                End If
                ' Long.Parse throws on empty or non-numeric text.
                rlngJAN = Long.Parse(e.FormattedValue.ToString)

                If fnc商品検索(rlngJAN, sender) Then


                    'JANチェック
                    blnOK = fncJANCode_Chk(rlngJAN, rintNowRow)

                    If blnOK = False Then
                        e.Cancel = True                     '次のセルに移動しない

                        mrsSYOHN(rintNowRow, "SYOHNNM").Value = vbNullString
                        mrsSYOHN(rintNowRow, "BUMON").Value = vbNullString
                        mrsSYOHN(rintNowRow, "DKINS").Value = vbNullString
                        mrsSYOHN(rintNowRow, "UKINS").Value = vbNullString
                    Else
                        ' With 3 rows, editing row 2 gives 2 + 1 = 3, so a fourth blank row is
                        ' added and a blank row stays at the end.
                        If rintNowRow + 1 = mrsSYOHN.RowCount Then
                            mrsSYOHN.RowCount += 1    '最終行（新規行）追加
                        End If
                    End If

                Else
                    '次のセルに移動しない
                    e.Cancel = True

                    If mrsSYOHN.RowCount > 1 Then
                        ' With RowCount 3, only rows 0 and 1 may be removed, and row 2, the blank
                        ' entry row, is kept.
                        If rintNowRow > -1 And rintNowRow + 1 < mrsSYOHN.RowCount Then   '最終行（新規行）は残す
                            '該当の名称が入っていない場合「0」の場合行削除
                            If CStr(mrsSYOHN(rintNowRow, "SYOHNNM").Value) = "" And _
                                CInt(mrsSYOHN(rintNowRow, "BUMON").Value) = 0 And _
                                CInt(mrsSYOHN(rintNowRow, "DKINS").Value) = 0 And _
                                CInt(mrsSYOHN(rintNowRow, "UKINS").Value) = 0 Then
                                '削除対象
                                mrsSYOHN.Rows.RemoveAt(mrsSYOHN.CurrentRow.Index)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "CellEnterイベント"
    Private Sub mrsSYOHN_CellEnter(sender As Object, e As CellEventArgs) Handles mrsSYOHN.CellEnter
        ' Keyboard navigation skips the delete checkbox, so it changes only by clicking.
        If mrsSYOHN.CurrentCell.Name = "DELCHK" Then
            SelectionActions.MoveToNextCell.Execute(mrsSYOHN)
        ElseIf mrsSYOHN.CurrentCell.Name = "JAN" Then
            ' Records the grid as the active control while the JAN cell is entered.
            mconCONTROL = mrsSYOHN
        End If
    End Sub
#End Region

#Region "CellClickイベントプロシージャ"
    ''' <summary>
    ''' Toggles the delete checkbox between 0 and 1 unless the cell is locked, as in delete mode. A
    ''' value of True set by subモード変更 gives CInt(True) = -1, which is not 0, so the click sets it to
    ''' 0.
    ''' </summary>
    Private Sub mrsSYOHN_CellContentClick(sender As Object, e As CellEventArgs) Handles mrsSYOHN.CellContentClick

        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Select Case e.CellName
            Case "DELCHK"
                With mrsSYOHN(e.RowIndex, e.CellIndex)
                    If Not .Selectable Then
                        Exit Select
                    End If
                    If CInt(.Value) = 0 Then
                        .Value = 1
                    Else
                        .Value = 0
                    End If
                End With
        End Select

    End Sub
#End Region


    Private Sub mrsSYOHN_EditingControlShowing(sender As Object, e As EditingControlShowingEventArgs) Handles mrsSYOHN.EditingControlShowing
        Dim ctl As GrapeCity.Win.MultiRow.NumericUpDownEditingControl = TryCast(e.Control, GrapeCity.Win.MultiRow.NumericUpDownEditingControl)
        If ctl IsNot Nothing Then
            ' Removing the handler before adding it keeps a reused editing control from getting a
            ' second KeyDown subscription.
            RemoveHandler ctl.KeyDown, AddressOf NumericBoxEditingControl_KeyDown
            AddHandler ctl.KeyDown, AddressOf NumericBoxEditingControl_KeyDown
        End If
    End Sub

#Region "Function KEY ペアレントオブジェクト"
    ''' <summary>
    ''' Only Home in the JAN cell does anything: when the grid has rows, it calls sub商品HOMEキー検索処理.
    ''' The other listed keys fall into empty cases, because VB Select Case does not fall through.
    ''' </summary>
    Private Sub NumericBoxEditingControl_KeyDown(sender As Object, e As KeyEventArgs)
        Dim intNowRow As Integer


        If mrsSYOHN.CurrentRow Is Nothing Then
            Exit Sub
        Else
            intNowRow = mrsSYOHN.CurrentRow.Index
        End If

        Select Case e.KeyCode
            Case Keys.Enter
            Case Keys.Left
            Case Keys.Right
            Case Keys.Up
            Case Keys.Down
            Case Keys.Home

                If mrsSYOHN.CurrentCell.Name = "JAN" Then
                    If fnc商品表CHK() Then
                        sub商品HOMEキー検索処理(sender, e)
                    End If
                End If
            Case Keys.End

        End Select
    End Sub
#End Region

End Class
