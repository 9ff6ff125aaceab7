' Declares the controls and the module-level state for a Windows form: a function-key panel, a
' header panel, labels, and a GcMultiRow grid that is bound to a template. Numeric constants name
' the processing modes held in mint処理区分 and the function-key numbers. Screen-item definitions are
' read through an XmlSerializer for the XmlData type. The constructor builds the controls, and
' Dispose releases the component container.
Imports cntFkeyPanel.cntFkeyPanel
Imports cntHaedPanel.cntHeadPanel
Imports NnsTextBox.NnsTextBox
Imports clsSNAME
Imports clsTENPO
Imports clsSYOHN
Imports clsMIXMT
Imports clsTANTO
Imports clsSMIXMT

Imports cls共通処理
Imports clsCommDB
Imports System.Text
Imports System.Xml.Serialization
Imports System.IO
Imports clsSYOHN配列

Imports frmMASTER_GET
Imports frmSYOHN_SELECT_NI
Imports GrapeCity.Win.MultiRow

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmH1218NI
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so event handlers elsewhere in the partial class can
    ''' attach to them with Handles clauses.
    ''' </summary>
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents lblﾐｯｸｽﾏｯﾁ番号 As System.Windows.Forms.Label
    Friend WithEvents lblMemo1 As System.Windows.Forms.Label
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents lbl店舗コード As System.Windows.Forms.Label
    Friend WithEvents lbl適用日付 As System.Windows.Forms.Label
    Friend WithEvents lbl適用戻日 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl一段設定 As System.Windows.Forms.Label
    Friend WithEvents lbl二段設定 As System.Windows.Forms.Label
    Friend WithEvents lbl三段設定 As System.Windows.Forms.Label
    Friend WithEvents lbl適用時間 As System.Windows.Forms.Label
    Friend WithEvents lbl適用戻時間 As System.Windows.Forms.Label
    Friend WithEvents lbl店舗名称 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblミックスマッチコメント As System.Windows.Forms.Label
    ''' <summary>
    ''' The grid takes its row layout from the Template11 field.
    ''' </summary>
    Friend WithEvents mrsSYOHN As GrapeCity.Win.MultiRow.GcMultiRow
    Friend WithEvents Template11 As H1218NI.mrsSYOHN

  ''' <summary>
  ''' This field holds the current processing mode, which is one of the constants フリー through 設定 (0
  ''' to 6).
  ''' </summary>
  Private mint処理区分 As Integer
  Private Const フリー As Integer = 0
  Private Const 新規 As Integer = 1
  Private Const 変更 As Integer = 2
  Private Const 削除 As Integer = 3
  Private Const 出力 As Integer = 4
  Private Const 印字 As Integer = 5
  Private Const 設定 As Integer = 6

  '================================================================================
  '２．画面定義XML形式に必要な定数（スキーマ）
  '================================================================================
  '--------------
  ' 画面項目定義
  '--------------
  Private mudt項目Data(50) As 項目
  ''' <summary>
  ''' In Visual Basic the bound 50 is the upper index, so this array and mudt項目Data each have 51
  ''' elements (0 to 50).
  ''' </summary>
  Public mbln有効(50) As Boolean
  ''' <summary>
  ''' This value is used as the upper bound of cntTextBox, which therefore has 15 text boxes (0 to
  ''' 14).
  ''' </summary>
  Private mintMax_項目 As Integer = 14
  '---------------
  ' 画面定義 FILE 
  '---------------
  Private mstr画面定義_File As String = "\INI\H1218NIミックスマッチマスタメンテ.xml"
  ''' <summary>
  ''' This field has no value here; it stays Nothing until code assigns the full path.
  ''' </summary>
  Private mstrXml画面定義_File As String
  ''' <summary>
  ''' The encoding is fetched once, when the form instance is created, so any later reads or writes
  ''' with it use Shift_JIS.
  ''' </summary>
  Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
  '-----------------------
  ' 画面項目定義（配列）
  '-----------------------
  Public mXml画面定義 As XmlData = New XmlData
  ''' <summary>
  ''' The serializer is bound to XmlData, so it can only read or write XmlData instances such as
  ''' mXml画面定義.
  ''' </summary>
  Private serializer As New XmlSerializer(GetType(XmlData))

  '================================================================================
  'MODULE : 内部変数，定数定義     
  'NAME   : 変数定義
  '================================================================================

  Private cntTextBox(mintMax_項目) As TextBox               '項目数＋１の配列
  ' 大項目のＦ項目制御
  Private Fkey(24) As Boolean
  ''' <summary>
  ''' These three flags start as False and are set elsewhere in the class.
  ''' </summary>
  Private mblnChk_Cancel As Boolean                         'チェック　キャンセルフラグ
  Private mblnERR_On As Boolean                             'エラー発生有りフラグ　True：エラーしている False:エラー無し
  Private mblnFButton_On As Boolean                         '処理がなんであれ使用ボタン（Ｆ項目）   True：使用可　　False：使用不可
  Private mconCONTROL As New System.Windows.Forms.Control

  Private mlbl処理区分 As New System.Windows.Forms.Label
  Private mintTENPO As Integer
  Private mintCD As Integer

  '配列定数及び変数定義
  '格納データ
  Private mudt格納() As stcSyohn_Data

  '********************************************************************************
  '変数定数
  '********************************************************************************
  Private mint新規登録 As Integer = 0
  ''' <summary>
  ''' These counters start at zero on each new form instance.
  ''' </summary>
  Private mint変更登録 As Integer = 0
  Private mint削除 As Integer = 0
  Private mint表示Syohn_Max As Integer

  ' Ｆキー定数定義
  Private Const F終了 As Integer = 1
  ''' <summary>
  ''' The key numbers run from 1 to 22 with gaps, all within the bounds 0 to 24 of the Fkey array.
  ''' </summary>
  Private Const F中止 As Integer = 3
  Private Const Fフリー As Integer = 5
  Private Const F新規 As Integer = 6
  Private Const F変更 As Integer = 7
  Private Const F削除 As Integer = 8
  Private Const F出力 As Integer = 9
  Private Const F商品選択 As Integer = 10
  Private Const F検索 As Integer = 11
  Private Const F実行 As Integer = 12
  Private Const F担当 As Integer = 13
  Private Const F設定 As Integer = 17
  Private Const F商品取込 As Integer = 22

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns, so control access belongs after this
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on explicit disposal, but MyBase.Dispose runs in both
        ' cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
