' Handles store-code and mix-match-number entry on the bundle screen. It runs Home-key master
' lookups, loads an existing mix-match record or prepares a new one, and fills the product grid
' mrsSYOHN. Control flows from txtTENPO LostFocus (store check through gobjTenpo) to txtCD
' LostFocus (record lookup through gobjMixmt), then to the found or not-found handler, and on to
' the product loader. mblnChk_Cancel is set before a lookup dialog opens so that the next
' LostFocus handler skips validation; each of those handlers sets it back to False at its end.
' mint処理区分 holds the processing mode, mblnERR_On marks an entry error, and mintTENPO/mintCD keep
' the current key for later product reads.
Imports GrapeCity.Win.MultiRow
Imports cntFkeyPanel
Imports cntHaedPanel

Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    '======================================================================================
    'HOMEキー押下時処理
    '======================================================================================
    Private Sub subHome_Key_Down(ByVal intTag As Integer)
        Dim intMst As Integer

        ' The master number comes from the field table entry for the tag of the control where Home
        ' was pressed.
        intMst = mudt項目Data(intTag).mintHome

        ' For master 18 with gintIni検索 = 1, a dedicated search form is created for this call and
        ' disposed below; every other case reuses the shared gFrmMs_Get.
        If intMst = 18 And gintIni検索 = 1 Then
            Dim frmMxMT As New frmMIXMT_Out.mFrmMIXMT_OUT
            With frmMxMT
                mblnChk_Cancel = True              'キャンセルボタンのチェックを行わない
                .mblnIn有効 = mbln有効
                .mbln選択 = True
                .mintInKaisya = gintIni会社
                .mintInMode = 0
                .mintInMaster = 18
                ' When a store is already entered, the search range is pinned to that single store
                ' and the range boxes are locked. CLng raises an error if the text is not numeric.
                If Not String.IsNullOrEmpty(txtTENPO.Text) Then
                    .mlngInCond1_From = CLng(txtTENPO.Text)
                    .mlngInCond1_To = CLng(txtTENPO.Text)
                    .txtInPnl1_F.ReadOnly = True
                    .txtInPnl1_T.ReadOnly = True

                End If
                .ShowDialog()
                ' The With block already holds its own reference to the dialog, so the members
                ' below still reach it after the variable is cleared.
                frmMxMT = Nothing

                .mbln選択 = False
                If .mblnOutFlag = True Then
                    ' A store of 12 is written back as "12", because "#0" adds no leading zeros.
                    txtTENPO.Text = Format(.mlngOutTENPO, "#0")
                    txtCD.Text = Format(.mlngOutCD, "#0")

                    ' Focus moves three tab stops forward from the store box, passing through the
                    ' LostFocus handlers on the way.
                    Call SelectNextControl(txtTENPO, True, True, True, True)
                    Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
                .Dispose()
            End With
        Else
            ' The shared master-reference form is not disposed here, so its settings and results
            ' carry over between calls; that is why every input is set again first.
            With gFrmMs_Get                     'マスタ参照
                .mintInMaster = intMst
                .mintInKaisya = gintIni会社
                mblnChk_Cancel = True              'キャンセルボタンのチェックを行わない
                .mblnInCond1_Flag = False
                .mstrInCond1_Name = ""
                ' A blank store gives the full range 0 to 99999. Otherwise From and To are both
                ' set to the entered store.
                If txtTENPO.Text = vbNullString Then
                    '条件指定部 ＦＲＯＭが空白の場合 ０をセット
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 99999
                Else
                    .mlngInCond1_From = CLng(txtTENPO.Text)
                    .mlngInCond1_To = CLng(txtTENPO.Text)
                End If
                If .mblnInCond1_Flag = True Then
                    .Height = 500
                    If .mblnInCond2_Flag = True Then .Height = 525
                End If
                ' Master 0 means no master is assigned to this field, so no dialog is shown.
                If intMst = 0 Then
                Else
                    .ShowDialog()
                End If
                If .mblnOutFlag = True Then
                    ' The result is routed by the master that was searched: 3 fills the store box,
                    ' 10 fills the current grid row, and 14 fills header-panel slot 8.
                    Select Case .mintInMaster
                        Case 3
                            ' A store code of 12 is shown as "00012".
                            txtTENPO.Text = Format(.mlngOutCD, "00000")
                            lbl店舗名称.Text = gFrmMs_Get.mstrOutNM
                            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Case 10
                            ' JAN codes are padded to 13 digits, so 4901234 becomes
                            ' "0000004901234".
                            mrsSYOHN(mrsSYOHN.CurrentRow.Index, "JAN").Value = Format(.mlngOutCD, "0000000000000")
                            mrsSYOHN(mrsSYOHN.CurrentRow.Index, "SYOHNNM").Value = gFrmMs_Get.mstrOutNM
                        Case 14
                            Me.CntHP.mcntHP_NAME(8) = Format(.mlngOutCD, "000000")
                            ' After header slot 8 is filled with the six-digit code, subTANTO_Get
                            ' runs, the F-key panel is refreshed, and focus returns to the store
                            ' box.
                            subTANTO_Get(True)
                            Call SelectNextControl(Me.ActiveControl, True, True, True, True)

                            subFkey_Function()
                            txtTENPO.Focus()
                    End Select
                Else
                    ' A cancelled lookup from tag 0 still refreshes the F-key panel.
                    If intTag = 0 Then subFkey_Function()
                End If
            End With
        End If
    End Sub

    '========================================================================================
    '店舗名称取得処理
    '========================================================================================
    Private Sub txt店舗コード_LostFocus(sender As Object, e As EventArgs) Handles txtTENPO.LostFocus
        Call subTENPONM_Get()
    End Sub

    Private Sub subTENPONM_Get()
        Dim int店舗CD As Integer
        Dim blnRet As Boolean

        ' The active control is saved before any focus changes below.
        mconCONTROL = Me.ActiveControl                       '現在のコントロールを保存
        ' Validation is skipped when a lookup dialog has just set the cancel flag, or when the box
        ' itself reports an input error.
        If mblnChk_Cancel = True Or txtTENPO.NnsErrValue = True Then
        Else
            ' An empty store is refused: focus returns to the box and the error flag is raised.
            If txtTENPO.Text = vbNullString Then
                txtTENPO.Focus()
                mblnERR_On = True
            Else
                ' CInt raises an error for text that is not numeric or that is beyond Integer
                ' range.
                int店舗CD = CInt(txtTENPO.Text)
                mintTENPO = CInt(txtTENPO.Text)
                If txtTENPO.Text = "" Then Exit Sub
                ' The store object is cut down to a single element before its key is set, so no
                ' earlier lookup can be read back.
                ReDim gobjTenpo.mudtTENPO(0)
                With gobjTenpo
                    .mintKAISYA = gintIni会社
                    .mintCD = int店舗CD

                End With
                ' The lookup uses company plus store code. On success the text is rewritten
                ' without leading zeros ("00012" becomes "12") and focus moves to the number box.
                ' On failure the box stays focused with its text selected.
                blnRet = gobjTenpo.fncTENPO_Check()
                If blnRet = True Then
                    txtTENPO.Text = int店舗CD
                    lbl店舗名称.Text = gobjTenpo.mstrTENPO_Name
                    txtCD.Focus()
                    mblnERR_On = False
                Else
                    lbl店舗名称.Text = "店舗未登録"
                    txtTENPO.Focus()
                    txtTENPO.SelectAll()
                End If

            End If
        End If
        ' The flag is reset here, so one lookup suppresses validation for one LostFocus only.
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Dates become yyyymmdd integers and times become HHmm times 100; the end time gets 59 added.
    ''' For example, a start of "10:30" gives 103000 and an end of "10:30" gives 103059. CInt raises
    ''' an error if any of the four boxes is blank.
    ''' </summary>
    Private Sub txt適用戻日_LostFocus(sender As Object, e As EventArgs) Handles txt適用戻日.LostFocus

        Dim 開始日付 As Integer
        Dim 戻日付 As Integer
        Dim 開始時間 As Integer
        Dim 戻時間 As Integer

        開始日付 = CInt(Replace(txt適用日付.Text, "/", ""))
        戻日付 = CInt(Replace(txt適用戻日.Text, "/", ""))

        開始時間 = CInt(Replace(txt適用時間.Text, ":", "")) * 100
        戻時間 = (CInt(Replace(txt適用戻時間.Text, ":", "")) * 100) + 59

        If 開始日付 > 戻日付 Then
        ElseIf 開始日付 < 戻日付 Then
        Else
            If 開始時間 < 戻時間 Then
            Else

            End If

        End If
    End Sub

    '=========================================================================================
    'ミックスマッチ番号　フィールドからのフォーカス移動イベント
    '=========================================================================================
    Private Sub txtミックスマッチ番号_LostFocus(sender As Object, e As EventArgs) Handles txtCD.LostFocus
        Dim blnRet As Boolean
        Dim int店舗 As Integer
        Dim int条件 As Integer

        ' With no store entered, the number is not checked at all.
        If txtTENPO.Text = vbNullString Then mblnChk_Cancel = True
        mconCONTROL = Me.ActiveControl                                     '現在のコントロールを保存
        If mblnChk_Cancel = True Or txtCD.NnsErrValue = True Then
        Else
            If txtCD.Text = vbNullString Then
                txtCD.Focus()
                mblnERR_On = True
            Else
                ' Only the first 5 characters of the store and the first 3 of the number are used,
                ' after implicit conversion; a number text of "1234" gives 123.
                int店舗 = Mid(txtTENPO.Text, 1, 5)
                int条件 = Mid(txtCD.Text, 1, 3)
                ' The record array is reset to one element, and the key is set on that element
                ' before fncミックスマッチ_get reads it.
                ReDim gobjMixmt.mudtMIXMT(0)
                With gobjMixmt.mudtMIXMT(0)
                    .mintKAISYA = gintIni会社
                    .mintTENPO = int店舗
                    .mintCD = int条件
                    blnRet = gobjMixmt.fncミックスマッチ_get()
                End With

                '該当データありの場合の処理
                If blnRet = True Then
                    ' The found handler can switch フリー mode to 変更 first, so the test below also
                    ' loads products for lookups made in free mode.
                    Call subミックスマッチ判定_Get(int店舗, int条件)
                    If mint処理区分 = 変更 Or mint処理区分 = 削除 Then
                        Call sub該当商品()
                    End If
                Else
                    Call subミックスマッチ判定_Noget(int店舗, int条件)
                End If
            End If
        End If
        mblnChk_Cancel = False
    End Sub

    Private Sub txt最後_LostFocus(sender As Object, e As EventArgs) Handles txt金額３.LostFocus

        ' Leaving the last amount box makes sure the grid has at least one row for product entry.
        If mrsSYOHN.RowCount = 0 Then
            mrsSYOHN.RowCount += 1
        End If
    End Sub

    '=========================================================================================
    'ミックスマッチ番号　判定処理　データ有りの場合
    '=========================================================================================
    Private Sub subミックスマッチ判定_Get(ByVal intTenpo As Integer, ByVal intCd As Integer)

        ' In free, change or delete mode an existing record is loaded for editing, and free mode
        ' becomes change. In new mode an existing number is rejected.
        If mint処理区分 = フリー Or mint処理区分 = 変更 Or mint処理区分 = 削除 Then
            Call subミックスマッチ内容表示()
            lblミックスマッチコメント.Text = ""
            If mint処理区分 = フリー Then mint処理区分 = 変更
            Call sub処理区分画面設定()

            ' Only cancel, change, delete and execute stay on. Product select and import are
            ' allowed unless the mode is delete. subFkey_Function then applies these settings to
            ' the panel.
            Fkey(F中止) = True
            Fkey(F変更) = True
            Fkey(F削除) = True
            Fkey(F実行) = True

            Fkey(F終了) = False
            Fkey(Fフリー) = False
            Fkey(F新規) = False
            Fkey(F出力) = False
            Fkey(F検索) = False
            Fkey(F担当) = False
            Fkey(F設定) = False

            If mint処理区分 = 削除 Then
                Fkey(F商品選択) = False
                Fkey(F商品取込) = False
            Else
                Fkey(F商品選択) = True
                Fkey(F商品取込) = True

            End If

            Call subFkey_Function()
            mblnERR_On = False

            ' The key boxes are locked while a record is open, so the store and number cannot
            ' change under the loaded data.
            txtTENPO.Enabled = False
            txtCD.Enabled = False

            txtﾐｯｸｽﾏｯﾁ名.Enabled = True
            txt適用日付.Enabled = True
            txt適用時間.Enabled = True
            txt適用戻日.Enabled = True
            txt適用戻時間.Enabled = True
            txt数量１.Enabled = True
            txt金額１.Enabled = True
            txt数量２.Enabled = True
            txt金額２.Enabled = True
            txt数量３.Enabled = True
            txt金額３.Enabled = True

            txtﾐｯｸｽﾏｯﾁ名.Focus()

            Me.CntFP.mcntFPstrMsg = ""                                                                'コメント非表示
            CntFP.cntsubFP_Disp(5)

            ' The key is kept so that sub該当商品 and the product Home lookup can read products for
            ' this store and number.
            mintTENPO = intTenpo
            mintCD = intCd

        Else
            ' Number 7 is shown as "0007".
            lblミックスマッチコメント.Text = Format(intCd, "0000") & " は登録済みです。"

            Call MsgBox("すでにミックスマッチ番号登録済みです。", vbOKOnly, "注意")
            mblnERR_On = True
            txtCD.Text = ""
            txtﾐｯｸｽﾏｯﾁ名.Text = ""

            txtCD.Focus()
        End If

    End Sub

    '=========================================================================================
    'ミックスマッチ番号　判定処理　データなしの場合
    '=========================================================================================
    Private Sub subミックスマッチ判定_Noget(ByVal intTenpo As Integer, ByVal intCd As Integer)
        Dim int加盟 As Integer


        With gobjMixmt
            .mintKAISYA = gintIni会社
            .mintCD = intCd
            ' A number that the check reports as used elsewhere (int加盟 above zero) is refused
            ' whatever the mode.
            If .FncCD_Tenpo_Check(int加盟) = True And int加盟 > 0 Then
                Call MsgBox("すでにﾐｯｸｽﾏｯﾁ番号 : " & Format(intCd, "0") & " は他店で番号登録済みです。", vbOKOnly, "コードエラー")
                mblnERR_On = True
                txtCD.Text = ""
                txtﾐｯｸｽﾏｯﾁ名.Text = ""
                txtCD.Focus()
            Else

                ' A missing number is accepted only in free or new mode. The mode becomes new and
                ' the entry boxes are seeded from the default settings held in field entries 4 to
                ' 14.
                If mint処理区分 = フリー Or mint処理区分 = 新規 Then

                    lblミックスマッチコメント.Text = ""
                    mint処理区分 = 新規
                    txtﾐｯｸｽﾏｯﾁ名.Text = Trim(mudt項目Data(4).mstrNewSet)
                    txt適用日付.Text = Format(Trim(mudt項目Data(5).mstrNewSet), "0000/00/00")
                    txt適用時間.Text = Format(Trim(mudt項目Data(6).mstrNewSet), "00:00")
                    txt適用戻日.Text = Format(Trim(mudt項目Data(7).mstrNewSet), "0000/00/00")
                    txt適用戻時間.Text = Format(Trim(mudt項目Data(8).mstrNewSet), "00:00")
                    ' Quantity and amount defaults go through CInt, so those settings must be
                    ' numeric. "##0" and "######0" add no thousands separator.
                    txt数量１.Text = Format(CInt(Trim(mudt項目Data(9).mstrNewSet)), "##0")
                    txt金額１.Text = Format(CInt(Trim(mudt項目Data(10).mstrNewSet)), "######0")
                    txt数量２.Text = Format(CInt(Trim(mudt項目Data(11).mstrNewSet)), "##0")
                    txt金額２.Text = Format(CInt(Trim(mudt項目Data(12).mstrNewSet)), "######0")
                    txt数量３.Text = Format(CInt(Trim(mudt項目Data(13).mstrNewSet)), "##0")
                    txt金額３.Text = Format(CInt(Trim(mudt項目Data(14).mstrNewSet)), "######0")
                    Call sub処理区分画面設定()

                    Fkey(F中止) = True
                    Fkey(F実行) = True
                    Fkey(F終了) = False
                    Fkey(Fフリー) = False
                    Fkey(F新規) = False
                    Fkey(F変更) = False
                    Fkey(F削除) = False
                    Fkey(F出力) = False
                    Fkey(F検索) = False
                    Fkey(F担当) = False
                    Fkey(F設定) = False

                    If mint処理区分 = 削除 Then
                        Fkey(F商品選択) = False
                        Fkey(F商品取込) = False
                    Else
                        Fkey(F商品選択) = True
                        Fkey(F商品取込) = True
                    End If

                    mblnERR_On = False

                    txtTENPO.Enabled = False       'ﾌｨｰﾙﾄﾞ使用不可
                    txtCD.Enabled = False       'ﾌｨｰﾙﾄﾞ使用不可

                    txtﾐｯｸｽﾏｯﾁ名.Enabled = True
                    txt適用日付.Enabled = True
                    txt適用時間.Enabled = True
                    txt適用戻日.Enabled = True
                    txt適用戻時間.Enabled = True
                    txt数量１.Enabled = True
                    txt金額１.Enabled = True
                    txt数量２.Enabled = True
                    txt金額２.Enabled = True
                    txt数量３.Enabled = True
                    txt金額３.Enabled = True

                    txtﾐｯｸｽﾏｯﾁ名.Focus()
                    Call subFkey_Function()

                    Me.CntFP.mcntFPstrMsg = ""                                                                           'コメント非表示
                    CntFP.cntsubFP_Disp(5)
                    ' Only the number is stored here; mintTENPO was already set when the store box
                    ' was checked.
                    mintCD = intCd


                Else

                    ' In change or delete mode a missing number is an error, and the number box is
                    ' cleared for a new entry.
                    lblミックスマッチコメント.Text = intCd & " は未登録です。"
                    Call MsgBox("ミックスマッチ番号は未登録です。", vbOKOnly, "注意")
                    mblnERR_On = True
                    txtCD.Text = ""
                    txtCD.Focus()
                End If

            End If
        End With

    End Sub

    '==============================================================================================
    '商品情報マスターHomeキーが押された場合の検索処理
    '==============================================================================================
    Private Sub sub商品HOMEキー検索処理(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Dim blnRet As Boolean
        Dim int行 As Integer
        Dim curJAN As Long

        ' Both search conditions on the shared form are reset, because it keeps values from
        ' earlier lookups. Master 10 is the product master, and condition 1 is pinned to the
        ' entered store when there is one.
        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 99999
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            .mintInMaster = 10
            .mintInKaisya = gintIni会社
            mblnChk_Cancel = True              'キャンセルボタンのチェックを行わない
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = "Syohn　　"
            If txtTENPO.Text = vbNullString Then
                '条件指定部 ＦＲＯＭが空白の場合 ０をセット
                .mlngInCond1_From = 0
                .mlngInCond1_To = 99999
            Else
                .mlngInCond1_From = CLng(txtTENPO.Text)
                .mlngInCond1_To = CLng(txtTENPO.Text)
            End If
            If .mblnInCond1_Flag = True Then
                .Height = 500
                If .mblnInCond2_Flag = True Then .Height = 525
            End If

            .ShowDialog()
            curJAN = 0
            ' The target row is the grid's current row when the dialog closes.
            int行 = mrsSYOHN.CurrentRow.Index

            If .mblnOutFlag = True Then '検索画面からOKで戻った場合

                If .mintInMaster = 10 Then
                    ' The chosen code is padded to 13 digits, and those 13 characters are read
                    ' back as a Long for the product lookup.
                    mrsSYOHN(int行, "JAN").Value = Format(.mlngOutCD, "0000000000000")

                    curJAN = CLng(Mid(mrsSYOHN(int行, "JAN").Value, 1, 13))

                    ' The product is read by company, the store kept in mintTENPO, and the JAN. If
                    ' it is not found, only the JAN cell has been changed.
                    ReDim gobjSyohn.mudtSYOHN(0)
                    With gobjSyohn.mudtSYOHN(0)
                        .mintKaisya = gintIni会社
                        .mintTENPO = mintTENPO
                        .mlngCD = curJAN
                        blnRet = gobjSyohn.fnc商品_get()
                    End With

                    '該当データありの場合の処理
                    If blnRet = True Then

                        mrsSYOHN(int行, "SYOHNNM").Value = gobjSyohn.mudtSYOHN(0).mstrNM
                        mrsSYOHN(int行, "BUMON").Value = gobjSyohn.mudtSYOHN(0).mintBUMON
                        ' When gintZeiHyoji is 1, both EffectiveUriTax 0 and 1 take the
                        ' tax-included prices. With any other setting only 1 does, and every other
                        ' value takes the plain prices.
                        If gintZeiHyoji = 1 Then                                                    '税表示区分が内税と税込かを判定
                            If gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 1 Or gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 0 Then  '売単価税込
                                mrsSYOHN(int行, "DKINS").Value = gobjSyohn.mudtSYOHN(0).mdecDKINS
                                mrsSYOHN(int行, "UKINS").Value = gobjSyohn.mudtSYOHN(0).mdecUKINS
                            Else
                                mrsSYOHN(int行, "DKINS").Value = gobjSyohn.mudtSYOHN(0).mdecDKIN
                                mrsSYOHN(int行, "UKINS").Value = gobjSyohn.mudtSYOHN(0).mdecUKIN
                            End If
                        Else                                                                           '売単価外税
                            If gobjSyohn.mudtSYOHN(0).EffectiveUriTax = 1 Then  '売単価税込
                                mrsSYOHN(int行, "DKINS").Value = gobjSyohn.mudtSYOHN(0).mdecDKINS
                                mrsSYOHN(int行, "UKINS").Value = gobjSyohn.mudtSYOHN(0).mdecUKINS
                            Else
                                mrsSYOHN(int行, "DKINS").Value = gobjSyohn.mudtSYOHN(0).mdecDKIN
                                mrsSYOHN(int行, "UKINS").Value = gobjSyohn.mudtSYOHN(0).mdecUKIN
                            End If
                        End If
                        ' sender must be the grid's numeric editing control, or CType raises an
                        ' error. Setting its value stops the open editor from overwriting the JAN
                        ' cell when the move to the next cell commits the edit.
                        CType(sender, NumericUpDownEditingControl).Value = .mlngOutCD
                        SelectionActions.MoveToNextCell.Execute(mrsSYOHN)
                        ' Marking the key handled stops the Home key from being processed any
                        ' further.
                        e.Handled = True

                    End If

                End If

            End If

        End With



    End Sub


    '=========================================================================================
    'ミックスマッチ内容表示処理
    '=========================================================================================
    '   想定引数：なし
    '   想定戻値：なし
    '=========================================================================================
    Private Sub subミックスマッチ内容表示()
        ' The record read is element 0, as filled by fncミックスマッチ_get in the number-box handler.
        With gobjMixmt.mudtMIXMT(0)

            txtﾐｯｸｽﾏｯﾁ名.Text = .mstrNM
            txt適用日付.Text = Format(.mintSTRDATE, "0000/00/00")
            ' Stored times carry seconds: 103000 divided by 100 and truncated gives 1030, which is
            ' shown as "10:30".
            txt適用時間.Text = Format(Int(.mintSTRTIME / 100), "00:00")
            txt適用戻日.Text = Format(.mintENDDATE, "0000/00/00")
            txt適用戻時間.Text = Format(Int(.mintENDTIME / 100), "00:00")

            txt数量１.Text = Format(.mintKOSU1, "##0")
            ' Amounts get thousands separators, so 1500 is shown as "1,500".
            txt金額１.Text = Format(.mintKIN1, "#,###,##0")
            txt数量２.Text = Format(.mintKOSU2, "##0")
            txt金額２.Text = Format(.mintKIN2, "#,###,##0")
            txt数量３.Text = Format(.mintKOSU3, "##0")
            txt金額３.Text = Format(.mintKIN3, "#,###,##0")

        End With
    End Sub

    '=========================================================================================
    '該当商品処理
    '=========================================================================================
    Private Sub sub該当商品()
        Dim blnRet As Boolean
        Dim strSQL As String = vbNullString

        With gobjSyohn                                                                                              '共通クラスに会社コードをセット
            .mintKaisya = gintIni会社

            ' When gintSyohnTenpoLock is 0, products are read for the current store; any other
            ' value reads them under store 0.
            If gintSyohnTenpoLock = 0 Then

                .mintTenpo = mintTENPO

            Else

                .mintTenpo = 0

            End If

            .mintMix = mintCD

            blnRet = .fnc商品複数MIX_get()
            If blnRet = True Then
                ' The search SQL is built into strSQL by the shared product object and then run.
                ' On success its result table becomes gDBTable.
                Call .subミックス検索(strSQL)
                blnRet = .fncSQL_DataTable_EXEC(strSQL)
                If blnRet = True Then
                    gDBTable = .mDBTable
                Else
                    ' 読めない時は前の番号の商品を残さない
                    gDBTable = New DataTable
                    MsgBox("商品の読込みに失敗しました。", vbOKOnly, "警告")
                End If
                If mint処理区分 = 変更 Or mint処理区分 = 削除 Then
                    ' A failed read leaves an empty table with no columns, so nothing is drawn
                    ' into the grid.
                    If gDBTable.Columns.Count > 0 Then
                        Call subテーブル表示(True)
                    End If
                End If
            Else
                MsgBox("該当する商品がありません。" & vbCrLf & vbCrLf, vbOKOnly, "警告")

            End If
        End With
    End Sub

    Private Sub subテーブル表示(ByVal blnRet As Boolean)
        Dim intCounter As Integer
        Dim dtrDBRow As DataRow

        intCounter = 0

        ' One extra row is added before the loop and one per data row. Starting from an empty
        ' grid, 3 products give 4 rows, with rows 0 to 2 filled and the last row left blank for
        ' input.
        mrsSYOHN.RowCount += 1

        For Each dtrDBRow In gDBTable.Rows
            mrsSYOHN.RowCount += 1

            ' Columns 0, 1, 2, 7 and 4 of the result fill the JAN, name, department, DKINS and
            ' UKINS cells. CStr raises an error on a database null.
            mrsSYOHN(intCounter, "JAN").Value = CStr(dtrDBRow.Item(0))
            mrsSYOHN(intCounter, "SYOHNNM").Value = CStr(dtrDBRow.Item(1))
            mrsSYOHN(intCounter, "BUMON").Value = CStr(dtrDBRow.Item(2))
            mrsSYOHN(intCounter, "DKINS").Value = CStr(dtrDBRow.Item(7))
            mrsSYOHN(intCounter, "UKINS").Value = CStr(dtrDBRow.Item(4))
            intCounter += 1

        Next

        ' In delete mode the grid is passed to subモード変更 after it has been filled.
        If mint処理区分 = 削除 Then
            Call subモード変更()

        End If
    End Sub

End Class
