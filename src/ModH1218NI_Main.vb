' Holds the program-wide state shared by every form: settings loaded at startup, single shared
' instances of the data-access and master-lookup classes, the Oracle connection and transaction,
' and the colours and title strings for each processing mode. All of it is module-level, so every
' caller reads and overwrites the same instances. The one function, gFncTenpo_NM_Get, resolves a
' store name through the shared gobjTenpo object.
Imports Oracle.DataAccess.Client


Imports GrapeCity.Win.MultiRow

Module ModH1218NI_Main

    'M_TENPO
    Public gintIni会社 As Integer    '付箋店舗
    Public gintIni店舗 As Integer    '処理店舗
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer

    Public gstrIniオラクル As String

    'クラス
    Public gobjCommDB As New clsCommDB.mclsCommDB

    Public gobjTenpo As New clsTENPO.mclsTENPO

    Public gobjMixmt As New clsMIXMT.mclsMIXMT

    Public gobjTanto As New clsTANTO.mclsTANTO

    Public gobjSmixmt As New clsSMIXMT.mclsSMIXMT

    Public gobjSyohn As New clsSYOHN.mclsSYOHN

    Public gobjSsyohn As New clsSSYOHN.mclsSSYOHN

    Public gobjPassWord As New cls共通.mFrmPassWord

    Public gobjSname As New clsSNAME.mclsSNAME

    'PATH関連
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer

    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String

    Public gstrIniLOG As String

    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer

    Public gstrAPL_PATH As String

    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    Public gintSyohnTenpoLock As Integer '商品マスター店舗ロック ★★★★

    Public gintZeiHyoji As Integer

#Region "商品グループ"
    '商品グループ
    'Ver 0.05 Share Add
    '使用する項目のみ記入とする
    Public Structure Syohn_Data
        Public lngJAN As Long
        Public intUkin As Integer
        Public strNM As String
    End Structure

#End Region

#Region "MIXMT"

    Public gintM_Tenpo As Integer
    Public gintM_Cd As Integer
    Public gintM_Max As Integer    'Ver 0.10

#End Region


    ''' <summary>
    ''' Nothing until a transaction is started and assigned here; callers must check before
    ''' committing or rolling back.
    ''' </summary>
    Public gtrnOracle As OracleTransaction

#Region "SMIXMTグループ"
    '商品グループ
    'Ver 0.05 Share Add
    Public gintS_Max As Integer
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until ReDim sizes it.
    ''' </summary>
    Public gudtS_CD() As Syohn_Data
#End Region

#Region "SSYOHNグループ"
    '商品

    Public gintT_Max As Integer
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until ReDim sizes it.
    ''' </summary>
    Public gudtT_CD() As Integer    'Ver 0.05 Share
#End Region

    ''' <summary>
    ''' Module fields initialise in declaration order, so gobjCommDB already exists here; CInt
    ''' throws if the configured value cannot convert to Integer, which fails module initialisation.
    ''' </summary>
    Public gintIni処理店舗 As Integer = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)

#Region "モード設定"

    Public gint処理区分 As Integer

#End Region


#Region "色の定義"
    '色の定義用
    '商品コードボタン
    Public gcolFフリー As Color = Color.Black
    ''' <summary>
    ''' Each foreground colour pairs with the background colour of the same mode suffix below.
    ''' </summary>
    Public gcolF新規 As Color = Color.FromArgb(40, 255, 40)
    Public gcolF変更 As Color = Color.FromArgb(255, 130, 0)
    Public gcolF削除 As Color = Color.FromArgb(255, 0, 130)
    Public gcolF印字 As Color = Color.FromArgb(0, 130, 255)

    Public gcolBフリー As Color = Color.FromArgb(235, 235, 235)
    Public gcolB新規 As Color = Color.FromArgb(190, 255, 190)
    Public gcolB変更 As Color = Color.FromArgb(255, 255, 190)
    Public gcolB削除 As Color = Color.FromArgb(255, 190, 255)
    Public gcolB印字 As Color = Color.FromArgb(190, 255, 255)

#End Region

#Region "モード設定文字"
    'モード色文字タイトル用
    Public gstrフリー処理 As String = ""
    ''' <summary>
    ''' Titles follow the same mode suffixes as the colours; free mode shows no title.
    ''' </summary>
    Public gstr新規処理 As String = "[ 新規処理 ]"
    Public gstr変更処理 As String = "[ 変更処理 ]"
    Public gstr削除処理 As String = "[ 削除処理 ]"
    Public gstr印字処理 As String = "[ 出力処理 ]"

#End Region


    '初期設定ファイル読込み用
    Public gstrName As String = "WELVOLOR_MATE"
    Public gstrVER As String = "Ver 1.11 "
    Public gstrPGMID As String = "H1218NI"

#Region "雛形フォーム確認applicationフォーム設定"

    'フォーム関連
    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET

#End Region

    Public gdtbTenpo As New DataTable

    '選択画面
    Public gFrmSyohn_Select_Dsp As New frmSYOHN_SELECT.mFrmSYOHN_SELECT

    '配列
    Public gobjSyohn配列 As New clsSYOHN配列.mclsSYOHN配列

    Public gDBTable As New DataTable
    ''' <summary>
    ''' Created without a connection string, so it must be configured and opened before any command
    ''' uses it.
    ''' </summary>
    Public gcnnMate As New OracleConnection
    Public gdtbCheck As New DataTable


#Region "店舗の名称を操作するModule"

    ''' <summary>
    ''' Returns the name for store code intTenpo under the company in gintIni会社, or "" when
    ''' fncTENPO_Check does not return True. It overwrites mintKAISYA and mintCD on the shared
    ''' gobjTenpo, so earlier values set by other code are lost.
    ''' </summary>
    Public Function gFncTenpo_NM_Get(ByVal intTenpo As Integer) As String

        ' Default result, kept when the lookup fails.
        gFncTenpo_NM_Get = ""

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .mintCD = intTenpo
            If .fncTENPO_Check = True Then
                gFncTenpo_NM_Get = .mstrTENPO_Name
            End If

        End With

    End Function


#End Region

End Module
