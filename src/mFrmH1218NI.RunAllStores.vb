' Registers, changes or deletes one mix-and-match promotion and its product list across several
' stores, all inside one Oracle transaction. sub実行処理_MultiMain asks for confirmation when
' gblnIni実行chk is set and copies the store and mix code from the form into gintM_Tenpo and
' gintM_Cd. It then gathers the live product rows into gudtS_CD and, for new or change, lets the
' operator pick target stores in a dialog. Fnc実行処理_MultiSub opens the transaction, hands it to
' gobjSyohn, gobjMixmt and gobjSyohn配列, runs the steps through Fnc実行処理_Multi_Go, and then commits
' and logs or rolls back. The steps share state through globals: 1-based store lists (gintT_Max,
' gudtT_CD) and 1-based product lists (gintS_Max, gudtS_CD).
Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    '処理モード

    '有効・無効フラグ(ミックスマッチコード及び、各テキストの状態)

    Private Structure Syohn_Data
        Dim lngCD As Long
        Dim strSYOHNNM As String
        Dim intBUMON As Integer
        Dim decDKIN As Decimal
        Dim decUKIN As Decimal
    End Structure

    ''' <summary>
    ''' 商品選択（マルチ）でセットする商品情報のXML格納用
    ''' </summary>
    Public Structure XmlData

        Public Xml名称 As String
        Public Xml会社コード As String
        Public Xml店舗コード As String
        Public Xmlミックスマッチ番号 As String
        Public Xmlミックスマッチ名 As String
        Public Xml適用日 As String
        Public Xml適用戻日 As String
        Public Xml適用時間 As String
        Public Xml適用戻時間 As String
        Public Xml数量1 As String
        Public Xml金額1 As String
        Public Xml数量2 As String
        Public Xml金額2 As String
        Public Xml数量3 As String
        Public Xml金額3 As String
        Public Xml税表示 As String
        Public XmlJAN As String

    End Structure

    ''' <summary>
    ''' アイテム情報
    ''' </summary>
    Structure 項目

        '名称
        Public mstrName As String
        '階層
        Public mintLevel As Integer
        'タグ
        Public mintTag As Integer
        '行位置
        Public mintLine As Integer
        '横位置１
        Public mintPos1 As Integer
        '横位置２
        Public mintPos2 As Integer
        '横位置３
        Public mintPos3 As Integer
        '横位置４
        Public mintPos4 As Integer
        'インデックス
        Public mintIndex As Integer
        'タブストップ
        Public mintTabStop As Integer
        'ホームポジション
        Public mintHome As Integer
        '新規時の設定値
        Public mstrNewSet As String
        'メモ１
        Public mstrMemo1 As String
        'メモ２
        Public mstrMemo2 As String

    End Structure

    Private Structure Data
        Dim mintMIX As Integer
        Dim mlngJAN As Long
        Dim mstrNM As String
        Dim mintBUMON As Integer
        Dim mdecDKIN As Decimal
        Dim mdecUKIN As Decimal
        Dim mintDELCHK As Integer
    End Structure

    '商品コード管理
    Private Structure stcSyohn_Data
        Dim mlngJAN As Long               'JANコード
        Dim mintMIX As Integer            'ミックスマッチコード
        Dim mintTenpo As Integer          '店舗コード
        Dim mblnSkip_Flag As Boolean      'スキップフラグ
        Dim mblnDel_FLAG As Boolean       '削除済フラグ
    End Structure

    ''' <summary>
    ''' Deletes the mix-and-match record built from the form's current values and returns the result
    ''' of running that SQL. SubMix_Data_Get must fill mudtMIXMT(0) before sub削除_SQL builds the
    ''' statement, so the call order here matters.
    ''' </summary>
    Private Function FncMIX_削除処理() As Boolean

        Dim blnFlag As Boolean = True
        Dim strSql As String = ""

        With gobjMixmt
            .subミックスマッチ_Clear_All()

            Call SubMix_Data_Get()

            .sub削除_SQL(strSql)

            blnFlag = .FncSQL_write_Exec_No(strSql)
        End With

        FncMIX_削除処理 = blnFlag

    End Function

    ''' <summary>
    ''' Fills the single slot mudtMIXMT(0) from the form. An optional field is copied only when its
    ''' mbln有効 flag (indices 4 to 14) is True, so disabled fields keep the values left by Clear_All.
    ''' </summary>
    Private Sub SubMix_Data_Get()

        gobjMixmt.subミックスマッチ_Clear_All()

        gobjMixmt.mlngTANTO = glngIni担当者
        gobjMixmt.mbln有効 = mbln有効

        With gobjMixmt.mudtMIXMT(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = gintM_Tenpo
            .mintCD = gintM_Cd

            If mbln有効(4) = True Then
                .mstrNM = Trim(txtﾐｯｸｽﾏｯﾁ名.Text)
            End If

            If mbln有効(5) = True Then
                ' Slashes are stripped and the digits are read as a number, so "yyyy/MM/dd" text
                ' becomes a yyyyMMdd integer. Text that is not numeric makes CInt throw.
                .mintSTRDATE = CInt(Replace(Trim(txt適用日付.Text), "/", ""))
            End If

            If mbln有効(6) = True Then
                ' An HH:mm start time becomes HHmmss with zero seconds, e.g. "10:30" gives 1030 *
                ' 100 = 103000.
                .mintSTRTIME = CInt(Replace(Trim(txt適用時間.Text), ":", "")) * 100
            End If

            If mbln有効(7) = True Then
                .mintENDDATE = CInt(Replace(Trim(txt適用戻日.Text), "/", ""))
            End If

            If mbln有効(8) = True Then
                ' Adding 59 makes the end time cover its whole minute, e.g. "18:45" gives 184500 +
                ' 59 = 184559.
                .mintENDTIME = CInt(Replace(Trim(txt適用戻時間.Text), ":", "")) * 100 + 59
            End If

            If mbln有効(9) = True Then
                .mintKOSU1 = CInt(Trim(txt数量１.Text))
            End If

            If mbln有効(10) = True Then
                .mintKIN1 = CInt(Trim(txt金額１.Text))
            End If

            If mbln有効(11) = True Then
                .mintKOSU2 = CInt(Trim(txt数量２.Text))
            End If

            If mbln有効(12) = True Then
                .mintKIN2 = CInt(Trim(txt金額２.Text))
            End If

            If mbln有効(13) = True Then
                .mintKOSU3 = CInt(Trim(txt数量３.Text))
            End If

            If mbln有効(14) = True Then
                .mintKIN3 = CInt(Trim(txt金額３.Text))
            End If

            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID
        End With

    End Sub

    ''' <summary>
    ''' Entry point for the multi-store run. If the user answers No, it returns before any global or
    ''' database state is touched.
    ''' </summary>
    Private Sub sub実行処理_MultiMain()

        Dim result As Windows.Forms.DialogResult
        Dim strMsg As String = ""
        Dim int処理区分 As Integer = 0
        Dim frmSel As frmH1218NI_配信

        int処理区分 = mint処理区分

        ' The confirmation prompt is shown only when gblnIni実行chk is True. Otherwise the run goes
        ' ahead without asking.
        If gblnIni実行chk = False Then
        Else
            If mint処理区分 = 新規 Then
                strMsg = "　新規登録処理　を実行してもいいですか？　"
            ElseIf mint処理区分 = 変更 Then
                strMsg = "　変更登録処理　を実行してもいいですか？　"
            ElseIf mint処理区分 = 削除 Then
                strMsg = "　削除処理　を実行してもいいですか？　"
            End If

            result = MessageBox.Show(strMsg, _
                                     "確認", _
                                     MessageBoxButtons.YesNo)

            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

        End If

        ' 実行処理用に各種変数の値を更新
        gintM_Tenpo = CInt(txtTENPO.Text)
        ' Store and code text must be numeric. CInt throws on empty or non-numeric text, and this
        ' happens before any transaction exists.
        gintM_Cd = CInt(txtCD.Text)
        ' 商品データの取得
        SubSyohnMulti_Data_Get()

        ' ミックスマッチ変更かつ登録する商品が1件もなかった場合
        If int処理区分 = 変更 And gintS_Max = 0 Then
            MsgBox("商品登録なきため削除として扱います。", MsgBoxStyle.OkOnly, "注意")
            int処理区分 = 削除
        End If

        Select Case int処理区分
            Case 新規
                CntFP.mcntFPstrMsg = "ミックスマッチ新規登録中です。"
                CntFP.cntsubFP_Disp(5)
            Case 変更
                CntFP.mcntFPstrMsg = "ミックスマッチ変更登録中です。"
                CntFP.cntsubFP_Disp(5)
            Case 削除
                CntFP.mcntFPstrMsg = "ミックスマッチ削除中です。"
                CntFP.cntsubFP_Disp(5)
        End Select

        ' Forces the progress message to paint before the long-running work starts.
        CntFP.Refresh()

        ' 選択された処理区分にしたがって、
        ' 該当する処理の前に行う処理をここで実行する
        Select Case int処理区分
            Case 新規, 変更

                ' The global receives the form's original mode, not the possibly downgraded local
                ' one.
                gint処理区分 = mint処理区分
                ' ミックスマッチの配信店舗を選択する画面を表示
                frmSel = New frmH1218NI_配信
                CntFP.mcntFPstrMsg = "配信する店舗を選択して下さい。"
                CntFP.cntsubFP_Disp(5)

                With frmSel
                    .mintInTenpo = gintM_Tenpo
                    .mdtbInTenpo = gdtbTenpo
                    .ShowDialog()

                    ' If the operator does not confirm the store selection, nothing is written.
                    ' The dialog is disposed either way.
                    If .mblnOutFlag = True Then
                        ' 実行処理
                        Call Fnc実行処理_MultiSub(int処理区分)
                    End If
                    .Dispose()
                End With

            ' Deletion skips store selection, because each delete step works from the mix code
            ' gintM_Cd and the company code.
            Case 削除

                ' 実行処理
                Call Fnc実行処理_MultiSub(int処理区分)

        End Select

    End Sub


    ''' <summary>
    ''' 実行処理と、実行処理のエラー時の画面の再
    ''' 描画等、例外処理を除いた部分をマルチ用に
    ''' サブルーチンとして分割します
    ''' </summary>
    Private Function Fnc実行処理_MultiSub(ByVal int処理区分 As Integer) As Boolean

        ' Runs one mode inside a single transaction. All three data objects get the same
        ' transaction, so one commit or rollback covers product rows, mix rows and send-table rows
        ' together.
        Dim Fncflag As Boolean = True
        Dim log出力用 As String()

        gtrnOracle = gcnnMate.BeginTransaction
        gobjSyohn.mtrnOracle = gtrnOracle
        gobjMixmt.mtrnOracle = gtrnOracle
        gobjSyohn配列.mtrnOracle = gtrnOracle


        '実際の登録処理
        Try
            Fncflag = Fnc実行処理_Multi_Go(int処理区分)
        Catch ex As Exception
            ' An exception from any step is turned into failure, which leads to the rollback below
            ' instead of a partly written promotion.
            Fncflag = False
        End Try

        ' Commit and logging happen only when every step reported success; otherwise all is rolled back.
        If Fncflag = True Then
            '登録処理クラスが成功したら、コミット
            gtrnOracle.Commit()


            Select Case int処理区分

                Case 新規
                    ' The log line formats the code as three digits and the operator as five
                    ' digits, e.g. code 7 is written as "007".
                    log出力用 = New String() {gstrPGMID, ",ﾐｯｸｽﾏｯﾁコード:", Format(gintM_Cd, "000"), ",店舗数:", Format(gintT_Max, "#0"), _
                                             ",商品件数:", Format(gintS_Max, "#0"), ",担当者:", Format(glngIni担当者, "00000"), _
                                             " をミックスマッチマスターに新規登録しました。"}
                    gobjCommDB.psbログ出力(String.Concat(log出力用))

                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を新規登録しました。"
                Case 変更
                    log出力用 = New String() {gstrPGMID, ",ﾐｯｸｽﾏｯﾁコード:", Format(gintM_Cd, "000"), ",店舗数:", Format(gintT_Max, "#0"), _
                                             ",商品件数:", Format(gintS_Max, "#0"), ",担当者:", Format(glngIni担当者, "00000"), _
                                             " をミックスマッチマスターに変更登録しました。"}
                    gobjCommDB.psbログ出力(String.Concat(log出力用))
                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を変更登録しました。"
                Case 削除
                    log出力用 = New String() {gstrPGMID, ",ﾐｯｸｽﾏｯﾁコード:", Format(gintM_Cd, "000"), _
                                         " 担当者:", Format(glngIni担当者, "00000"), _
                                         " をミックスマッチマスターに削除登録しました。"}
                    gobjCommDB.psbログ出力(String.Concat(log出力用))
                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を削除しました。"
            End Select

            CntFP.cntsubFP_Disp(5)

        Else
            gtrnOracle.Rollback()
            MsgBox("ミックスマッチコード : " & mintCD & " の登録(削除)に失敗しました。")
        End If

        ' The form is reset whether the run committed or rolled back.
        Call sub画面初期化()

    End Function

    ''' <summary>
    ''' マルチ登録用の実行処理を行います
    ''' </summary>
    Private Function Fnc実行処理_Multi_Go(ByVal int処理区分 As Integer) As Boolean


        ' Chooses the step sequence for the mode. New writes product-mix rows, then the send
        ' tables. Change first deletes everything for the code, then does the same as new. Delete
        ' only deletes. The nested checks stop at the first failed step, so later steps never run
        ' on a partial state.
        Fnc実行処理_Multi_Go = True


        Select Case int処理区分

            Case 新規 '商品登録数による新規登録処理
                '↓↓↓商品登録多台数による新規登録処理↓↓↓
                If Fnc商品ミックス登録_Multi() = True Then

                    If Fnc登録処理_Multi() Then

                    Else
                        Fnc実行処理_Multi_Go = False
                    End If


                Else
                    Fnc実行処理_Multi_Go = False
                End If
                '↑↑↑商品登録多台数による新規登録処理↑↑↑

            Case 変更

                '↓↓↓商品データ削除↓↓↓
                If Fnc削除処理_Multi() Then


                    '↓↓↓FNC商品ミックス登録↓↓↓
                    If Fnc商品ミックス登録_Multi() Then

                        If Fnc登録処理_Multi() Then

                        Else
                            Fnc実行処理_Multi_Go = False
                        End If

                    Else
                        Fnc実行処理_Multi_Go = False
                    End If
                    '↑↑↑FNC商品ミックス登録↑↑↑


                Else
                    Fnc実行処理_Multi_Go = False
                End If
                '↑↑↑商品データ削除↑↑↑

            Case 削除
                ''↓↓↓商品データ削除↓↓↓
                If Fnc削除処理_Multi() Then
                Else
                    Fnc実行処理_Multi_Go = False
                End If
                ''↑↑↑商品データ削除↑↑↑

        End Select


    End Function

    ''' <summary>
    ''' マルチ用のミックスマッチ登録処理です
    ''' </summary>
    Private Function Fnc商品ミックス登録_Multi() As Boolean

        ' Product master rows are written before the mix master rows. The mix insert is not
        ' attempted if the product write fails.
        Fnc商品ミックス登録_Multi = True

        If Fnc商品登録_Multi() Then

            '↓↓↓ミックスマッチマスターへの登録↓↓↓
            If Fncミックスマッチ登録_Multi() = True Then

            Else
                Fnc商品ミックス登録_Multi = False
                Exit Function
            End If
            '↑↑↑ミックスマッチマスターへの登録↑↑↑

        Else
            Fnc商品ミックス登録_Multi = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' 実際に商品マスター登録処理をマルチに対応した形で実行します
    ''' </summary>
    Private Function Fnc商品登録_Multi() As Boolean

        ' Builds the store-by-product cross product as flat 0-based arrays and writes them in one
        ' update call. The row for store s and product p lands at index (s-1)*gintS_Max + (p-1).
        ' For example, with 2 stores and 3 products there are 6 rows, and store 2 with product 1
        ' is at index 3.
        Fnc商品登録_Multi = True

        ' 直近に追加したデータを指すカウンタ
        Dim int追加位置 As Integer = -1

        ' 全追加予定件数
        Dim int追加予定件数 As Integer = gintT_Max * gintS_Max

        With gobjSyohn配列
            ' 配列のサイズを変更
            Call .SubSyohn配列_ReDim(int追加予定件数)

            ' 各商品データを指しているカウンタ
            Dim int商品CNT As Integer

            ' 店舗テーブルに格納されている数だけカウントアップ
            For int店舗CNT As Integer = 1 To gintT_Max

                ' 店舗コードを格納するための変数
                Dim int店舗 As Integer

                int店舗 = gudtT_CD(int店舗CNT)

                ' マルチで選択された件数分だけカウントアップ
                For int商品CNT = 1 To gintS_Max

                    ' JANコードを格納するための変数
                    Dim lng_JAN As Long

                    ' 商品コードを格納する変数
                    lng_JAN = gudtS_CD(int商品CNT).lngJAN

                    ' The index starts at -1 so that the first increment gives slot 0.
                    int追加位置 = int追加位置 + 1

                    .mintKAISYA(int追加位置) = gintIni会社
                    .mintTENPO(int追加位置) = int店舗
                    .mlngCD(int追加位置) = lng_JAN
                    .mintMIX(int追加位置) = gintM_Cd
                    .mintHENDATE(int追加位置) = CInt(Format(Now(), "yyyyMMdd"))
                    .mintKOSDATE(int追加位置) = CInt(Format(Now(), "yyyyMMdd"))
                    .mintKOSTIME(int追加位置) = CInt(Format(Now(), "HHmmss"))
                    .mintTNMTNO(int追加位置) = gintIni端末
                    .mstrPGMID(int追加位置) = gstrPGMID

                Next
            Next

            ' gintMax tells the update routine how many filled slots to write. It equals the size
            ' passed to ReDim.
            .gblnAutoRun = False
            .gintMax = int追加予定件数

            Fnc商品登録_Multi = .FncSyohn_UpDate配列_H1218NI()

        End With

    End Function

    ''' <summary>
    ''' Inserts one mix master row per selected store, reusing slot mudtMIXMT(0) each time.
    ''' Clear_All before each fill stops values from the previous store from carrying over. Unlike
    ''' SubMix_Data_Get, every field is read regardless of the mbln有効 flags, so an empty numeric box
    ''' throws. Fnc実行処理_MultiSub then rolls the whole run back.
    ''' </summary>
    Private Function Fncミックスマッチ登録_Multi() As Boolean

        Fncミックスマッチ登録_Multi = True

        Dim i As Integer            ' ループカウンタ
        Dim intTenpoCD As Integer   ' SQL発行時の店舗コード指定用変数

        Dim strSql As String = ""

        With gobjMixmt
            ' 該当件数分SQLを発行する
            For i = 1 To gintT_Max
                ' SQL発行時の店舗コード指定用変数に格納
                intTenpoCD = gudtT_CD(i)

                strSql = ""

                ' 各値を設定するルーチン
                ' データをセット前に、Clear呼ばないとアカン！！
                Call .subミックスマッチ_Clear_All()

                .mudtMIXMT(0).mintKAISYA = gintIni会社
                .mudtMIXMT(0).mintTENPO = intTenpoCD
                .mudtMIXMT(0).mintCD = gintM_Cd
                '↓↓↓プロパティー格納↓↓↓
                .mudtMIXMT(0).mstrNM = Trim(txtﾐｯｸｽﾏｯﾁ名.Text)                                            'ミックスマッチ名
                .mudtMIXMT(0).mintSTRDATE = CInt(Replace(Trim(txt適用日付.Text), "/", ""))                  '適用日の開始

                .mudtMIXMT(0).mintSTRTIME = CInt(Replace(Trim(txt適用時間.Text), ":", "")) * 100     '適用時間の開始
                .mudtMIXMT(0).mintENDDATE = CInt(Replace(Trim(txt適用戻日.Text), "/", ""))                  '適用日の終了
                .mudtMIXMT(0).mintENDTIME = CInt(Replace(Trim(txt適用戻時間.Text), ":", "")) * 100 + 59     '適用時間の終了
                .mudtMIXMT(0).mintKOSU1 = CInt(Trim(txt数量１.Text))                                        '数量１
                .mudtMIXMT(0).mintKIN1 = CInt(Trim(txt金額１.Text))                                         '金額１
                .mudtMIXMT(0).mintKOSU2 = CInt(Trim(txt数量２.Text))
                .mudtMIXMT(0).mintKIN2 = CInt(Trim(txt金額２.Text))
                .mudtMIXMT(0).mintKOSU3 = CInt(Trim(txt数量３.Text))
                .mudtMIXMT(0).mintKIN3 = CInt(Trim(txt金額３.Text))

                .mudtMIXMT(0).mintTNMTNO = gintIni端末
                .mudtMIXMT(0).mstrPGMID = gstrPGMID

                .sub新規_SQL(strSql)

                If .FncSQL_write_Exec_No(strSql) = True Then

                Else
                    ' Stops at the first failed insert. Rows inserted for earlier stores are
                    ' undone only by the caller's rollback.
                    Fncミックスマッチ登録_Multi = False
                    Exit For
                End If
            Next
        End With

    End Function

    ''' <summary>
    ''' Rebuilds the send tables for the mix code. It first deletes and re-copies the send-product
    ''' rows, then the send-mix rows. The mix part runs only if the product part succeeded. The
    ''' True/False flags passed to the copy calls are the reverse of those used by Fnc削除処理_Multi.
    ''' </summary>
    Private Function Fnc登録処理_Multi() As Boolean

        Dim blnFlag As Boolean

        Fnc登録処理_Multi = True

        '↓↓↓商品マスター登録処理↓↓↓
        With gobjSyohn
            .mintKaisya = gintIni会社
            blnFlag = .Fncミックス送信商品削除_NIS(gintM_Cd)
            If blnFlag = True Then
                blnFlag = .Fnc商品_TO_送信商品_NIS(gintM_Cd, True)
                If blnFlag = True Then
                Else
                    Fnc登録処理_Multi = False
                End If
            Else
                Fnc登録処理_Multi = False
            End If

        End With
        '↑↑↑商品マスター登録処理↑↑↑

        If blnFlag = True Then

            '↓↓↓変更処理↓↓↓
            With gobjMixmt
                .mintKAISYA = gintIni会社
                .mintCD = gintM_Cd
                blnFlag = .FN送信ミックス_削除_NIS()
                If blnFlag = True Then
                    blnFlag = .Fncミックス_To_送信ミックス_NIS(False)
                    If blnFlag = True Then
                    Else
                        Fnc登録処理_Multi = False
                    End If
                Else
                    Fnc登録処理_Multi = False
                End If
            End With
            '↑↑↑変更処理↑↑↑

        Else
        End If

    End Function

    ''' <summary>
    ''' Removes the mix code in order. It refreshes the send-product rows and deletes the
    ''' product-mix rows, then refreshes the send-mix rows and deletes the mix master. Each call
    ''' runs only if the one before it succeeded, and any failure returns False so the caller rolls
    ''' back.
    ''' </summary>
    Private Function Fnc削除処理_Multi() As Boolean

        Dim blnFlag As Boolean

        Fnc削除処理_Multi = True

        '↓↓↓商品マスター削除処理↓↓↓
        With gobjSyohn
            .mintKaisya = gintIni会社
            blnFlag = .Fncミックス送信商品削除_NIS(gintM_Cd)
            If blnFlag = True Then
                blnFlag = .Fnc商品_TO_送信商品_NIS(gintM_Cd, False)

                If blnFlag = True Then
                    blnFlag = .Fncミックス商品削除_NIS(gintM_Cd)
                    If blnFlag = True Then
                    Else
                        Fnc削除処理_Multi = False
                    End If
                Else
                    Fnc削除処理_Multi = False
                End If
            Else
                Fnc削除処理_Multi = False
            End If

        End With
        '↑↑↑商品マスター削除処理↑↑↑


        If blnFlag = True Then

            '↓↓↓削除処理↓↓↓
            With gobjMixmt
                .mintKAISYA = gintIni会社
                .mintCD = gintM_Cd
                blnFlag = .FN送信ミックス_削除_NIS()
                If blnFlag = True Then
                    blnFlag = .Fncミックス_To_送信ミックス_NIS(True)
                    If blnFlag = True Then
                        blnFlag = .Fncミックス_削除_NIS()
                        If blnFlag = True Then
                        Else
                            Fnc削除処理_Multi = False
                        End If
                    Else
                        Fnc削除処理_Multi = False
                    End If
                Else
                    Fnc削除処理_Multi = False
                End If
            End With
            '↑↑↑削除処理↑↑↑
        Else
        End If

    End Function

    ''' <summary>
    ''' マルチの商品データを格納します
    ''' </summary>
    Private Sub SubSyohnMulti_Data_Get()

        ' Rebuilds gudtS_CD from the product grid mrsSYOHN. Index 0 is left unused, and entries
        ' run from 1 to gintS_Max. Rows with no JAN, or with DELCHK set, are skipped. For example,
        ' grid rows A, blank, B (marked deleted) and C give gintS_Max = 2, with gudtS_CD(1) = A
        ' and gudtS_CD(2) = C.
        Dim i As Integer
        Dim intRowMax As Integer

        i = 0
        intRowMax = mrsSYOHN.RowCount()

        gintS_Max = 0

        ' Empties the array so that products from an earlier run cannot remain.
        ReDim gudtS_CD(-1)


        For i = 0 To intRowMax - 1
            If mrsSYOHN(i, "JAN").Value Is Nothing Then

            Else

                If CBool(mrsSYOHN(i, "DELCHK").Value) = False Then
                    gintS_Max = gintS_Max + 1
                    ' The array grows by one element per kept row, and Preserve keeps the entries
                    ' already stored.
                    ReDim Preserve gudtS_CD(gintS_Max)
                    gudtS_CD(gintS_Max).lngJAN = CLng(mrsSYOHN(i, "JAN").Value)
                    gudtS_CD(gintS_Max).strNM = CStr(mrsSYOHN(i, "SYOHNNM").Value)
                    gudtS_CD(gintS_Max).intUkin = CInt(mrsSYOHN(i, "UKINS").Value)
                End If

            End If
        Next

    End Sub

End Class
