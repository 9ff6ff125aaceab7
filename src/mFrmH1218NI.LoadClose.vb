' Handles the form's startup and shutdown. Load fixes the window's look, runs the common start
' routine and opens the database (ending the program if either fails). It then gives that one
' connection and the common DB object to each data object, copies terminal settings from the XML
' config into globals, reads a store-lock value and calls the two loader routines. FormClosed
' writes the staff code, level and last CSV write path back into the config, runs the common
' shutdown, closes the shared connection and drops the global objects.
Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind directly to these boxes' events.
    ''' </summary>
    Private WithEvents txtCD As NnsTextBox.NnsTextBox
    Private WithEvents txtTENPO As NnsTextBox.NnsTextBox
    Private WithEvents txt適用日付 As NnsTextBox.NnsTextBox
    Private WithEvents txt適用戻日 As NnsTextBox.NnsTextBox
    Private WithEvents txt数量１ As NnsTextBox.NnsTextBox
    Private WithEvents txt金額１ As NnsTextBox.NnsTextBox
    Private WithEvents txt数量２ As NnsTextBox.NnsTextBox
    Private WithEvents txt金額２ As NnsTextBox.NnsTextBox
    Private WithEvents txt数量３ As NnsTextBox.NnsTextBox
    Private WithEvents txt金額３ As NnsTextBox.NnsTextBox
    Private WithEvents txt適用時間 As NnsTextBox.NnsTextBox
    Private WithEvents txt適用戻時間 As NnsTextBox.NnsTextBox
    Private WithEvents txtﾐｯｸｽﾏｯﾁ名 As NnsTextBox.NnsTextBox

    Private Sub mFrmH1218NI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Staff number is zero-padded to six digits, e.g. 42 becomes "000042"; the level is
        ' written as plain digits, e.g. 3 becomes "3". These are set before the common shutdown
        ' call below.
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "000000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '/ 共通処理の終了処理
        gobjCommDB.psb共通終了()

        ' This is the one connection that Load handed to every data object, so none of them can
        ' query after this.
        gobjCommDB.mcnnMate.Close()

        '### 20091103 ADD START
        'DBオープン処理が失敗している場合にclsCommDBクラスの破棄を行うと
        'NullReferenceExceptionエラーが発生します。
        gobjCommDB = Nothing
        '### 20091103 ADD END

        gobjTenpo = Nothing
        gobjMixmt = Nothing
        gobjTanto = Nothing
        gobjSmixmt = Nothing
        gobjSyohn = Nothing
        gFrmMs_Get = Nothing
        gFrmSyohn_Select_Dsp = Nothing
        gobjSyohn配列 = Nothing

    End Sub

    Private Sub mFrmH1218NI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gstrVER = "Ver " & Me.ProductVersion
        ' Hiding the control box and title, using a fixed border and hiding the size grip leave
        ' the user no way to resize or close the window from its frame.
        ControlBox = False
        Text = " "
        SizeGripStyle = SizeGripStyle.Hide
        FormBorderStyle = FormBorderStyle.Fixed3D
        ' The startup folder is stored on the common DB object before pfc共通開始 is called.
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '/ 共通処理の開始処理
        If gobjCommDB.pfc共通開始() = False Then
            ' End stops the process at once without raising FormClosed, so the config write-back
            ' there never runs on this path.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        If gobjCommDB.pfcDBOpen = False Then
            MsgBox("データベースに接続できませんでした。強制終了いたします。")
            End
        End If

        ' Every data object shares the single connection opened by pfcDBOpen, so these assignments
        ' must stay after the open check. On either failure above, the program ends before any
        ' object gets a connection.
        gcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjMixmt.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSmixmt.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjSsyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn配列.mcnnMate = gobjCommDB.mcnnMate

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjMixmt.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSmixmt.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjSsyohn.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjSyohn配列.mobjcommDB = gobjCommDB

        '/ システム日付取得
        gobjCommDB.pfcGetSysdate()

        ' Start date and time come from the system date fetched just above, captured once per run.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '/ 端末設定ファイルから初期値設定
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        ' Search setting is fixed at 1 rather than read from the config.
        gintIni検索 = 1
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗

        ' Stays 0 whenever the lookup below fails.
        gintSyohnTenpoLock = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社

            ' Lookup key is the configured company, main 999 and sub 40. On success VALUE1 becomes
            ' the lock value, e.g. VALUE1 of 1 gives a lock of 1.
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            If .fncその他名_get() = True Then
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        ' The product object gets the same lock value as the global.
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        ' Runs last, after every object has its connection and the config values are loaded.
        subgstbTenpo_Get()
        subgdtbCheck_Set()

    End Sub

End Class
