' Lays out the mix-match entry screen from per-item settings and runs a confirmed add, change or
' delete against the mix-match and product masters. sub画面項目セット処理 places each control from its
' mudt項目Data record, shows it only when its level allows, and mirrors each enabled flag into both
' this form and gobjMixmt. sub実行処理 reads the master to test whether the code exists, then opens
' one Oracle transaction shared by gobjSyohn and gobjMixmt. It writes the mix-match rows, clears
' old product links, then writes new ones, committing only if every step returns True.
' SubSyohn_Data_Get must fill mudt格納 and gintM_Max from the spreadsheet before Fnc商品_Mix_登録 reads
' them.
Imports cntFkeyPanel
Imports cntHaedPanel


Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

#Region "ローカル関数"
    ''' <summary>
    ''' Walks item indexes from 2 up to mintMax_項目, and the Case number ties each index to its
    ''' controls. Index 0 and 1 are never touched here, and any index above 14 matches no Case and
    ''' is skipped.
    ''' </summary>
    Private Sub sub画面項目セット処理()

        Dim intMax As Integer
        Dim intindex As Integer
        Dim uProject As 項目
        intMax = mintMax_項目

        ' Index 15 is set on the form before the loop, and after the loop it is set on both flag
        ' arrays, so it always ends True whatever the loop did.
        mbln有効(15) = True  '全体フラグ

        For intindex = 2 To intMax
            uProject = mudt項目Data(intindex)
            Select Case intindex


                ' The store item has no level check and always ends flagged enabled in both
                ' arrays, even when the store lock below hides its controls.
                Case 2

                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    lbl店舗コード.Visible = True
                    txtTENPO.Visible = True
                    lbl店舗名称.Visible = True

                    lbl店舗コード.Text = uProject.mstrName
                    lbl店舗コード.Top = uProject.mintLine
                    txtTENPO.Top = uProject.mintLine
                    lbl店舗名称.Top = uProject.mintLine

                    lbl店舗コード.Left = uProject.mintPos1
                    txtTENPO.Left = uProject.mintPos2
                    lbl店舗名称.Left = uProject.mintPos3

                    txtTENPO.TabIndex = uProject.mintIndex
                    txtTENPO.TabStop = uProject.mintTabStop
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                    Me.mbln有効(intindex) = True

                    ' With store lock 1 the store controls are hidden, and the add, delete and
                    ' gather routines below then use store 0 instead of the entered store.
                    If gintSyohnTenpoLock = 1 Then
                        lbl店舗コード.Visible = False
                        txtTENPO.Visible = False
                        lbl店舗名称.Visible = False
                    End If

                ' The mix-match code controls are hidden and then shown at once with no level
                ' check, so this item always ends visible and enabled.
                Case 3
                    lblﾐｯｸｽﾏｯﾁ番号.Visible = False
                    txtCD.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    lblﾐｯｸｽﾏｯﾁ番号.Visible = True
                    txtCD.Visible = True

                    lblﾐｯｸｽﾏｯﾁ番号.Text = uProject.mstrName
                    lblﾐｯｸｽﾏｯﾁ番号.Top = uProject.mintLine
                    txtCD.Top = uProject.mintLine

                    lblﾐｯｸｽﾏｯﾁ番号.Left = uProject.mintPos1
                    txtCD.Left = uProject.mintPos2

                    txtCD.TabIndex = uProject.mintIndex
                    txtCD.TabStop = uProject.mintTabStop

                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                    Me.mbln有効(intindex) = True

                ' From here on, each item is first hidden and its flags cleared, so a failing
                ' level check leaves it hidden and disabled.
                Case 4
                    txtﾐｯｸｽﾏｯﾁ名.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        ' An item is shown only if its level is above 0 and at least the terminal
                        ' level or the operator level. Example: level 3 with terminal level 5 and
                        ' operator level 2 passes, because 3 >= 2. Level 0 is always hidden.
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then

                            txtﾐｯｸｽﾏｯﾁ名.Visible = True

                            txtﾐｯｸｽﾏｯﾁ名.Top = uProject.mintLine

                            txtﾐｯｸｽﾏｯﾁ名.Left = uProject.mintPos1

                            txtﾐｯｸｽﾏｯﾁ名.TabIndex = uProject.mintIndex
                            txtﾐｯｸｽﾏｯﾁ名.TabStop = uProject.mintTabStop

                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If

                ' The apply date, time, return date and return time items follow the same pattern:
                ' a label and a text box, with the label at mintPos1 and the box at mintPos2.
                Case 5
                    lbl適用日付.Visible = False
                    txt適用日付.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl適用日付.Visible = True
                            txt適用日付.Visible = True
                            lbl適用日付.Text = uProject.mstrName
                            lbl適用日付.Top = uProject.mintLine
                            txt適用日付.Top = uProject.mintLine
                            lbl適用日付.Left = uProject.mintPos1
                            txt適用日付.Left = uProject.mintPos2
                            txt適用日付.TabIndex = uProject.mintIndex
                            txt適用日付.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If

                Case 6
                    lbl適用時間.Visible = False
                    txt適用時間.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl適用時間.Visible = True
                            txt適用時間.Visible = True
                            lbl適用時間.Text = uProject.mstrName
                            lbl適用時間.Top = uProject.mintLine
                            txt適用時間.Top = uProject.mintLine
                            lbl適用時間.Left = uProject.mintPos1
                            txt適用時間.Left = uProject.mintPos2
                            txt適用時間.TabIndex = uProject.mintIndex
                            txt適用時間.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                Case 7
                    lbl適用戻日.Visible = False
                    txt適用戻日.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl適用戻日.Visible = True
                            txt適用戻日.Visible = True
                            lbl適用戻日.Text = uProject.mstrName
                            lbl適用戻日.Top = uProject.mintLine
                            txt適用戻日.Top = uProject.mintLine
                            lbl適用戻日.Left = uProject.mintPos1
                            txt適用戻日.Left = uProject.mintPos2
                            txt適用戻日.TabIndex = uProject.mintIndex
                            txt適用戻日.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                Case 8
                    lbl適用戻時間.Visible = False
                    txt適用戻時間.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl適用戻時間.Visible = True
                            txt適用戻時間.Visible = True
                            lbl適用戻時間.Text = uProject.mstrName
                            lbl適用戻時間.Top = uProject.mintLine
                            txt適用戻時間.Top = uProject.mintLine
                            lbl適用戻時間.Left = uProject.mintPos1
                            txt適用戻時間.Left = uProject.mintPos2
                            txt適用戻時間.TabIndex = uProject.mintIndex
                            txt適用戻時間.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If

                ' Tiers one to three each pair a quantity item, which has a label taking its
                ' caption from mstrName, with a following amount item.
                Case 9
                    lbl一段設定.Visible = False
                    txt数量１.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl一段設定.Visible = True
                            txt数量１.Visible = True
                            lbl一段設定.Text = uProject.mstrName
                            lbl一段設定.Top = uProject.mintLine
                            txt数量１.Top = uProject.mintLine
                            lbl一段設定.Left = uProject.mintPos1
                            txt数量１.Left = uProject.mintPos2
                            txt数量１.TabIndex = uProject.mintIndex
                            txt数量１.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                ' The amount items have no label, so the text box itself is placed at mintPos1
                ' rather than mintPos2.
                Case 10
                    txt金額１.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            txt金額１.Visible = True
                            txt金額１.Top = uProject.mintLine
                            txt金額１.Left = uProject.mintPos1
                            txt金額１.TabIndex = uProject.mintIndex
                            txt金額１.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If

                Case 11
                    lbl二段設定.Visible = False
                    txt数量２.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl二段設定.Visible = True
                            txt数量２.Visible = True
                            lbl二段設定.Text = uProject.mstrName
                            lbl二段設定.Top = uProject.mintLine
                            txt数量２.Top = uProject.mintLine
                            lbl二段設定.Left = uProject.mintPos1
                            txt数量２.Left = uProject.mintPos2
                            txt数量２.TabIndex = uProject.mintIndex
                            txt数量２.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                Case 12
                    txt金額２.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            txt金額２.Visible = True
                            txt金額２.Top = uProject.mintLine
                            txt金額２.Left = uProject.mintPos1
                            txt金額２.TabIndex = uProject.mintIndex
                            txt金額２.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                Case 13
                    lbl三段設定.Visible = False
                    txt数量３.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            lbl三段設定.Visible = True
                            txt数量３.Visible = True
                            lbl三段設定.Text = uProject.mstrName
                            lbl三段設定.Top = uProject.mintLine
                            txt数量３.Top = uProject.mintLine
                            lbl三段設定.Left = uProject.mintPos1
                            txt数量３.Left = uProject.mintPos2
                            txt数量３.TabIndex = uProject.mintIndex
                            txt数量３.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If
                Case 14
                    txt金額３.Visible = False
                    ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = False
                    Me.mbln有効(intindex) = False

                    If uProject.mintLevel > 0 Then
                        If (uProject.mintLevel >= gintIni端末Level) Or (uProject.mintLevel >= gintIni担当Level) Then
                            txt金額３.Visible = True
                            txt金額３.Top = uProject.mintLine
                            txt金額３.Left = uProject.mintPos1
                            txt金額３.TabIndex = uProject.mintIndex
                            txt金額３.TabStop = uProject.mintTabStop
                            ModH1218NI_Main.gobjMixmt.mbln有効(intindex) = True
                            Me.mbln有効(intindex) = True
                        End If
                    End If

            End Select
        Next intindex

        ' This is set after the loop so the overall flag holds in both arrays regardless of the
        ' per-item results.
        ModH1218NI_Main.gobjMixmt.mbln有効(15) = True
        Me.mbln有効(15) = True
    End Sub

    ''' <summary>
    ''' Runs the add, change or delete chosen by mint処理区分. The order is: confirm, read for
    ''' existence, begin the transaction, run the mode's write steps, then commit or roll back and
    ''' reset the screen.
    ''' </summary>
    Private Sub sub実行処理()
        Dim strMSG As String = ""
        Dim blnExist As Boolean
        Dim blnMix As Boolean
        Dim rtn As DialogResult

        '******************************************
        If Not gblnIni実行chk Then
        Else
            '****************************************
            ' 問い合わせ表示
            If mint処理区分 = 新規 Then
                ' The confirmation prompt is shown only when gblnIni実行chk is True; otherwise the
                ' run goes ahead without asking.
                strMSG = "　新規登録処理　を実行してもいいですか？　"
            ElseIf mint処理区分 = 変更 Then
                strMSG = "　変更登録処理　を実行してもいいですか？　"
            ElseIf mint処理区分 = 削除 Then
                strMSG = "　削除処理　を実行してもいいですか？　"
            End If

            ' If mint処理区分 matches none of the three modes, strMSG stays empty and the dialog shows
            ' no text. Answering No leaves before any data is read or written.
            rtn = MessageBox.Show(strMSG, "確認", MessageBoxButtons.YesNo)

            If rtn = DialogResult.No Then
                Exit Sub
            End If
            '****************************************

        End If

        ' These assignments run before the Try and before the transaction opens. If the text
        ' cannot be converted, the exception leaves this method without reaching the rollback or
        ' the screen reset.
        gintM_Tenpo = txtTENPO.Text
        gintM_Cd = txtCD.Text
        '*************************************************
        ' ミックスマッチ処理
        With gobjMixmt
            ' A single key element is prepared for the existence read, and every branch below
            ' tests its result, blnExist.
            ReDim .mudtMIXMT(0)
            With .mudtMIXMT(0)       ' マスターデータセット
                .mintKAISYA = gintIni会社
                .mintTENPO = gintM_Tenpo
                .mintCD = gintM_Cd
            End With
            ' The read happens outside the transaction. The warnings below cover the master
            ' changing between this check and the writes.
            blnExist = ModH1218NI_Main.gobjMixmt.fncミックスマッチ_get() ' 読み込み
        End With

        'トランザクション生成
        gtrnOracle = gcnnMate.BeginTransaction()
        ' Both master objects get the same transaction, so their writes are committed or rolled
        ' back together.
        gobjSyohn.mtrnOracle = gtrnOracle
        gobjMixmt.mtrnOracle = gtrnOracle

        ' Only the branch work is guarded. Commit, rollback and logging run after the Try.
        Try
            Select Case mint処理区分
                Case 新規
                    ' 新規時 すでに存在するか


                    ' 登録条件
                    '①存在する
                    '②商品マスターは上限以下の件数
                    If blnExist = True Then
                        ' Adding an existing code is refused. blnMix is False, so the empty
                        ' transaction is rolled back and the failure message is also shown.
                        MsgBox("すでに登録されています。" & vbCrLf & vbCrLf & _
                            "メンテナンス中に他で登録されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnMix = False
                    Else
                        ' The status text is set first, and cntsubFP_Disp(5) then shows it on the
                        ' function key panel.
                        CntFP.mcntFPstrMsg = "ミックスマッチ登録中です。"
                        CntFP.cntsubFP_Disp(5)

                        'ミックスマッチデータ設定

                        'データセット
                        ' 一旦ワークテーブル
                        SubSyohn_Data_Get()
                        ' The spreadsheet rows were gathered just before this into mudt格納 and
                        ' gintM_Max, which Fnc商品_Mix_登録 reads later in this branch.
                        With gobjMixmt

                            .mintKAISYA = gintIni会社
                            .mintTENPO = gintM_Tenpo
                            .mintCD = gintM_Cd
                            ' ミックスマッチ
                            '追加
                            blnMix = FncMIX_新規処理()
                            If blnMix = True Then
                                ' The send with argument 1 runs only after the mix-match SQL write
                                ' succeeds. Add and change pass 1, and delete passes 2.
                                blnMix = .Fnc送信ミックス処理(1)
                            Else
                                blnMix = False
                            End If

                        End With
                        ' 商品 作成前に前回分の削除いれる
                        If blnMix = True Then blnMix = Fnc商品_Mix_削除()

                        ' Old product links are cleared first and new ones written only after that
                        ' succeeds. Each step runs only if the one before returned True.
                        If blnMix = True Then
                            blnMix = Fnc商品_Mix_登録()
                        Else
                            blnMix = False
                        End If
                    End If
                Case 変更
                    '①商品データは存在するミックスマッチ一括削除後、登録
                    If blnExist = False Then
                        ' Changing a code that no longer exists is refused, and the transaction is
                        ' rolled back.
                        MsgBox("まだ登録されていません。" & vbCrLf & vbCrLf & _
                            "メンテナンス中に他で削除されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnMix = False
                    Else
                        CntFP.mcntFPstrMsg = "ミックスマッチ変更中です。"
                        CntFP.cntsubFP_Disp(5)

                        'ミックスマッチデータ設定

                        'データセット
                        ' 一旦ワークテーブル
                        SubSyohn_Data_Get()
                        ' The change path uses the same sequence as add, except that FncMIX_変更処理
                        ' builds its SQL with sub変更_SQL.
                        With gobjMixmt

                            .mintKAISYA = gintIni会社
                            .mintTENPO = gintM_Tenpo
                            .mintCD = gintM_Cd
                            ' ミックスマッチ
                            '変更
                            blnMix = FncMIX_変更処理()
                            If blnMix = True Then
                                blnMix = .Fnc送信ミックス処理(1)
                            Else
                                blnMix = False
                            End If

                        End With
                        ' 商品 作成前に前回分の削除いれる
                        If blnMix = True Then blnMix = Fnc商品_Mix_削除()

                        If blnMix = True Then
                            blnMix = Fnc商品_Mix_登録()
                        Else
                            blnMix = False
                        End If
                    End If
                Case 削除
                    '①商品データは存在するミックスマッチ一括削除後、登録
                    If blnExist = False Then

                        MsgBox("まだ登録されていません。" & vbCrLf & vbCrLf & _
                            "メンテナンス中に他で削除されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnMix = False

                    Else
                        ' The delete path does not call SubSyohn_Data_Get, so mudt格納 keeps
                        ' whatever an earlier run left in it.
                        CntFP.mcntFPstrMsg = "ミックスマッチ削除中です。"
                        CntFP.cntsubFP_Disp(5)

                        'ミックスマッチデータ設定

                        'データセット
                        ' 一旦ワークテーブル
                        With gobjMixmt

                            .mintKAISYA = gintIni会社
                            .mintTENPO = gintM_Tenpo
                            .mintCD = gintM_Cd

                            ' ミックスマッチ
                            '削除
                            blnMix = .Fnc送信ミックス処理(2)
                            If blnMix = True Then
                                blnMix = FncMIX_削除処理()
                            Else
                                blnMix = False
                            End If

                        End With

                        ' 商品 作成前に前回分の削除いれる
                        If Fnc商品_Mix_削除() = True Then

                        Else
                            ' Unlike add and change, the product-link removal runs even after a
                            ' failed mix-match step. Its result can only turn blnMix to False,
                            ' never back to True.
                            blnMix = False
                        End If
                    End If


            End Select
        Catch ex As Exception
            ' Any exception inside a branch becomes a plain failure: the exception text is
            ' discarded, and the transaction is rolled back below.
            blnMix = False
        End Try

        ' Commit happens only when every step reported success. Each branch sets blnMix, and
        ' the refused add or change paths, or a step that throws, leave it False: all is rolled back.
        If blnMix = True Then
            ' The log is written only after commit, so a rolled-back run leaves no success entry.
            gtrnOracle.Commit()

            ' ログデータ作成＆ステータス表示
            Select Case mint処理区分
                ' Example log fields: store 12 is written as 00012, code 7 as 007, and operator
                ' 345 as 00345. The "#0" format writes a product count of 0 as 0.
                Case 新規
                    ' 新規
                    gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & _
                                         ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & ",商品件数:" & Format(gintM_Max, "#0") & _
                                         ",担当者:" & Format(glngIni担当者, "00000") & " をミックスマッチマスターに新規登録しました。")

                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を新規登録しました。"
                Case 変更
                    ' 変更
                    gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & _
                                           ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & ",商品件数:" & Format(gintM_Max, "#0") & _
                                           ",担当者:" & Format(glngIni担当者, "00000") & " をミックスマッチマスターに変更登録しました。")

                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を変更登録しました。"
                ' The delete log carries no product count.
                Case 削除
                    ' 削除
                    gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & _
                                          ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & " 担当者:" & Format(glngIni担当者, "00000") & _
                                          " をミックスマッチマスターに変更登録しました。")

                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を削除しました。"
            End Select
            ' One display call serves all three success messages set above.
            CntFP.cntsubFP_Disp(5)
        Else
            '取消ログ作成　必要ないものとする
            gtrnOracle.Rollback()
            ' Rollback undoes the writes of both gobjSyohn and gobjMixmt made under the shared
            ' transaction.
            MsgBox("ミックスマッチコード : " & mintCD & " の登録(削除)に失敗しました。")
        End If

        ' The screen is reset after both success and failure. It is not reset when the user
        ' answers No, because that path exits earlier.
        sub画面初期化()

    End Sub

    ' ********************************************************************************
    '　機能：商品マスターのミックスマッチ削除して
    '    ：ミックスマッチテーブルは追加されているものとして商品マスター追加
    '
    '　戻値：ture - 正常 / false - 異常
    Private Function Fnc商品_Mix_削除() As Boolean

        Dim blnExist As Boolean
        Dim i As Integer

        Dim intMaxcnt As Integer
        Dim drDatarow As DataRow

        ' Starts at True. It runs the mix-match delete SQL for company, store and code, then sends
        ' a product file update for every row of gDBTable, using column 0 as the product code. It
        ' returns False at the first failing step.
        Fnc商品_Mix_削除 = True
        Dim strSql As String = ""
        ' レコード数
        intMaxcnt = gDBTable.Rows.Count

        'ミックスマッチデータ設定'データセット
        With gobjSyohn
            .mintKaisya = gintIni会社
            ' The store rule here matches SubSyohn_Data_Get, so delete and register target the
            ' same store value for a given lock setting.
            If gintSyohnTenpoLock = 0 Then     ' 店舗コード
                .mintTenpo = gintM_Tenpo
            Else
                .mintTenpo = 0
            End If
            .mintMix = gintM_Cd

            ' strSql is emptied and passed to Fncミックス削除. The statement executed next is whatever
            ' strSql holds after that call.
            strSql = ""
            If .Fncミックス削除(strSql) = True Then
                blnExist = .FncSQL_write_Exec_No(strSql)               ' 登録実行
                If blnExist = True Then
                    ' With zero rows the loop is skipped and the result stays True once the delete
                    ' SQL has succeeded.
                    For i = 0 To intMaxcnt - 1
                        drDatarow = gDBTable.Rows(i)
                        ' Product fields are cleared before each row so that values from the
                        ' previous product are not sent with this one.
                        .sub商品_Clear_All()
                        .mudtSYOHN(0).mintKAISYA = gintIni会社
                        If gintSyohnTenpoLock = 0 Then    ' 店舗コード
                            .mudtSYOHN(0).mintTENPO = gintM_Tenpo
                        Else
                            .mudtSYOHN(0).mintTENPO = 0
                        End If
                        .mudtSYOHN(0).mlngCD = drDatarow(0)
                        ' 商品マスター更新
                        Fnc商品_Mix_削除 = .Fnc送信商品ファイル処理(1)
                        ' The send result becomes the return value directly, and Exit For keeps
                        ' the first False.
                        If Fnc商品_Mix_削除 = False Then Exit For
                    Next
                Else
                    Fnc商品_Mix_削除 = False
                End If
            Else
                Fnc商品_Mix_削除 = False
            End If


        End With

    End Function
    ' ********************************************************************************
    '　機能：商品マスターのミックスマッチへ登録
    '    ：ミックスマッチ処理は先に登録されているものとしてデーターセットする
    '
    '　戻値：ture - 正常 / false - 異常
    Private Function Fnc商品_Mix_登録() As Boolean

        Dim strSql As String
        Dim intCnt As Integer

        ' Starts at True. For each gathered entry from 1 to gintM_Max it runs the link SQL, then
        ' sends a product file update. With gintM_Max 0 nothing runs and the result is True.
        Fnc商品_Mix_登録 = True

        With gobjSyohn
            .mintKaisya = gintIni会社
            For intCnt = 1 To gintM_Max
                .mintTenpo = mudt格納(intCnt).mintTenpo
                .mlngCd = mudt格納(intCnt).mlngJAN
                .mintMix = mudt格納(intCnt).mintMIX
                strSql = ""
                ' If building or running the SQL fails, the result becomes False but the loop goes
                ' on with the next entry. Only a failed send ends the loop early.
                If .Fncミックス登録(strSql) = True Then
                    If .FncSQL_write_Exec_No(strSql) = True Then
                        .sub商品_Clear_All()
                        .mudtSYOHN(0).mintKAISYA = gintIni会社
                        .mudtSYOHN(0).mintTENPO = mudt格納(intCnt).mintTenpo
                        .mudtSYOHN(0).mlngCD = mudt格納(intCnt).mlngJAN
                        ' 商品マスター更新
                        If .Fnc送信商品ファイル処理(1) = False Then
                            Fnc商品_Mix_登録 = False
                            Exit For
                        End If
                    Else
                        Fnc商品_Mix_登録 = False
                    End If
                Else
                    Fnc商品_Mix_登録 = False
                End If
            Next

        End With

    End Function

    ' ********************************************************************************
    '　機能：スプレッドシートから登録対象の商品番号セットして、構造体に設定する
    '
    ' **********************************************************************
    Private Sub SubSyohn_Data_Get()

        Dim intcnt As Integer
        Dim i As Integer
        Dim intMaxcnt As Integer

        ' Reads every spreadsheet row, including blank ones, which are filtered below.
        intMaxcnt = mrsSYOHN.RowCount

        ' 初期化
        ReDim mudt格納(-1)
        ' ReDim to -1 empties mudt格納, and entries are then filled from index 1. Example: JAN 4901,
        ' a blank row, 4902 with DELCHK checked, and 4903 give entry (1) 4901 and entry (2) 4903,
        ' with gintM_Max 2.
        intcnt = 0
        For i = 0 To intMaxcnt - 1
            '未入力行判定
            If mrsSYOHN(i, "JAN").Value Is Nothing Then
                ' A row whose JAN cell holds Nothing is treated as not entered and skipped.
                Continue For
            End If

            ' 削除以外判断
            If CBool(mrsSYOHN(i, "DELCHK").Value) = False Then         ' 削除チェックを外すときは保留のこるがリセットになる

                ' 追加
                intcnt = intcnt + 1
                ' Each ReDim Preserve grows the array by one. Index 0 is never filled, matching
                ' the 1-based loop in Fnc商品_Mix_登録.
                ReDim Preserve mudt格納(intcnt)

                ' A DELCHK cell holding Nothing converts to False, so such a row is kept as a
                ' product to register.
                If gintSyohnTenpoLock = 0 Then                  ' 店舗コード
                    mudt格納(intcnt).mintTenpo = gintM_Tenpo
                Else
                    mudt格納(intcnt).mintTenpo = 0
                End If

                mudt格納(intcnt).mintMIX = gintM_Cd
                ' A JAN value that cannot convert to Long throws here. Inside sub実行処理 this happens
                ' within the Try, so the whole run rolls back.
                mudt格納(intcnt).mlngJAN = CType(mrsSYOHN(i, "JAN").Value, Long)
            End If
        Next

        ' The count of kept rows becomes gintM_Max, the upper bound that Fnc商品_Mix_登録 loops to.
        gintM_Max = intcnt

    End Sub

    ' ****************************************
    '　機能：ミックスマッチ構造体の商品データ設定
    '
    '　戻値：ture - 正常 / false - 異常
    ' ****************************************
    Private Function FncMIX_新規処理() As Boolean


        Dim strsql As String = ""

        ' The initial True is always overwritten. The result is only whether the SQL built by
        ' sub新規_SQL executed.
        FncMIX_新規処理 = True

        With gobjMixmt

            ' gobjMixmt is cleared before SubMix_Data_Get, so no values from an earlier run reach
            ' the generated SQL.
            .subミックスマッチ_Clear_All()          ' まず クリア後
            SubMix_Data_Get()                       ' 商品番号設定


            .sub新規_SQL(strsql)

            FncMIX_新規処理 = .FncSQL_write_Exec_No(strsql)               ' 登録実行

        End With


    End Function

    ' ****************************************
    '　機能：ミックスマッチ構造体の商品データ設定
    '
    '　戻値：ture - 正常 / false - 異常
    ' ****************************************
    Private Function FncMIX_変更処理() As Boolean


        Dim strsql As String = ""

        ' This works like FncMIX_新規処理, except that the statement comes from sub変更_SQL. The result
        ' is only whether that SQL executed.
        FncMIX_変更処理 = True

        With gobjMixmt

            ' The same clear-then-fill order as in the add path applies before the change SQL is
            ' built.
            .subミックスマッチ_Clear_All()          ' まず クリア後
            SubMix_Data_Get()                       ' 商品番号設定


            .sub変更_SQL(strsql)

            FncMIX_変更処理 = .FncSQL_write_Exec_No(strsql)               ' 登録実行

        End With


    End Function

#End Region
End Class
