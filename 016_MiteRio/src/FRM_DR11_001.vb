' Declares the designer half of a form that inherits FRM_COM01_001: the labels, panels, buttons
' and the FarPoint spread it shows, plus the constants and state the form keeps while open. The
' spread control spd1 is paired with the sheet view spd1_Main. Cells on that sheet are styled by
' name through the style-name constants. A fixed row count per detail line ties the data to sheet
' rows. Mode, customer data, history position and two fonts are held as fields, so they stay alive
' between events for as long as the form instance lives.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Framework.Localization


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True and the container was actually
        ' created. On the finalizer path, where disposing is False, managed objects are not
        ' touched, because they may already be finalized.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, whether or not components existed, so FRM_COM01_001
        ' and the underlying Form always get to free their own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses, and rebinds them
    ''' automatically when a field is reassigned. Private fields are reachable only inside this
    ''' class; the Friend and Public ones further down can be reached from other code in the
    ''' assembly, and lblSetumei from outside it.
    ''' </summary>
    Private WithEvents lblZeiKbn As System.Windows.Forms.Label
    ''' <summary>
    ''' spd1 is the spread control itself, while spd1_Main is a separate SheetView field. Declaring
    ''' both WithEvents lets sheet-level events be handled apart from control-level ones.
    ''' </summary>
    Private WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Private WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Private WithEvents pnlRireki As System.Windows.Forms.Panel
    Private WithEvents btnMoveFirst As System.Windows.Forms.Button
    Private WithEvents btnMovePrevious As System.Windows.Forms.Button
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents lblRirekiPos As System.Windows.Forms.Label
    Private WithEvents lblInpManRm As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents lblRirekiCnt As System.Windows.Forms.Label
    Private WithEvents lblLogFl As System.Windows.Forms.Label
    Private WithEvents lblMntYmd As System.Windows.Forms.Label
    Private WithEvents btnMoveLast As System.Windows.Forms.Button
    Private WithEvents btnMoveNext As System.Windows.Forms.Button
    Private WithEvents lblTokskCd As System.Windows.Forms.Label
    Private WithEvents lblDenYmd As System.Windows.Forms.Label
    Private WithEvents lblSimeYmd As System.Windows.Forms.Label
    Private WithEvents lblGotantou As System.Windows.Forms.Label
    Private WithEvents lblTanCd As System.Windows.Forms.Label
    Private WithEvents lblTelNo As System.Windows.Forms.Label
    Private WithEvents lblAdr2 As System.Windows.Forms.Label
    Private WithEvents lblAdr1 As System.Windows.Forms.Label
    Private WithEvents lblPostNo As System.Windows.Forms.Label
    Private WithEvents lblKenmei As System.Windows.Forms.Label
    Private WithEvents lblTokskTno As System.Windows.Forms.Label
    Private WithEvents lblTekiNm As System.Windows.Forms.Label
    Private WithEvents lblTekiCd As System.Windows.Forms.Label
    Private WithEvents lblJyuNo As System.Windows.Forms.Label
    Private WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Private WithEvents lblNotice As System.Windows.Forms.Label
    Private WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Private WithEvents lblHaitTime_Title As System.Windows.Forms.Label
    Private WithEvents lblHaitTime As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Public WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents lblGenbaNm2 As System.Windows.Forms.Label
    Friend WithEvents lblGenbaNm1 As System.Windows.Forms.Label
    Friend WithEvents lblGenbaCd As System.Windows.Forms.Label
    Friend WithEvents lblGenba_Title As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Private WithEvents lblZeiSum As System.Windows.Forms.Label
    Private WithEvents lblZeiOffSum As System.Windows.Forms.Label
    Private WithEvents lblZeiOffSum_Title As System.Windows.Forms.Label
    Private WithEvents lblKihonSum As System.Windows.Forms.Label
    Private WithEvents lblKihonSum_Title As System.Windows.Forms.Label
    Private WithEvents lblOtherSum As System.Windows.Forms.Label
    Private WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Private WithEvents lblJurSum_Kg As System.Windows.Forms.Label
    Private WithEvents lblJurSum As System.Windows.Forms.Label
    Private WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Private WithEvents lblGokeiKin As System.Windows.Forms.Label
    Private WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Private WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Private WithEvents lblArariRitu As System.Windows.Forms.Label
    Private WithEvents lblArariRitu_Title As System.Windows.Forms.Label
    Private WithEvents lblArariGak As System.Windows.Forms.Label
    Private WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Private WithEvents lblRentalSum As System.Windows.Forms.Label
    Private WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Private WithEvents lblMntPgId As System.Windows.Forms.Label
    Private WithEvents lblMntPcNm As System.Windows.Forms.Label
    Private WithEvents lblTokskNm2 As System.Windows.Forms.Label
    Private WithEvents lblTokskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblKensyuNo As System.Windows.Forms.Label
    Friend WithEvents lblKensyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents lblMemo As System.Windows.Forms.Label

#Region "メンバー定数"

    ''' <summary>
    ''' Each detail line takes two sheet rows, so row counts and offsets scale by this value; three
    ''' details, for example, occupy six rows. Changing it means changing every place that maps a
    ''' detail to its rows.
    ''' </summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2 '1明細行の行数

    '列名（スタイル名）
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>
    ''' This is a separate key from C_STYLENAME_INTEGER, so integer cells can use either style
    ''' independently.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    'スプレッドの情報
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '行背景色

#End Region

#Region "メンバー変数"

    '-------------------------------------------------
    '処理モード
    '-------------------------------------------------
    ''' <summary>処理モード</summary>
    Private m_Mode As MyMode

    '自動伝票採番設定


    '登録モード表示行位置（マルチモード用）


    '呼び出し元画面ハンドル（呼出モード用）

    '得意先クラス
    ''' <summary>得意先 - クラスモジュール</summary>
    Private m_clsToksk As CLS_M32_Toksk

    '-------------------------------------------------
    ' この画面（モード別）用メンバー
    '-------------------------------------------------
    '得意先マスター情報
    ''' <summary>得意先マスター情報</summary>
    Private m_Toksk As CLS_M32_Toksk.gtypToksk

    ''' <summary>
    ''' An Integer field, it defaults to 0 until code sets it.
    ''' </summary>
    Private m_nRirekiPos As Integer

    ''' <summary>
    ''' Both fonts are Nothing until assigned, so they must be created before any code reads them or
    ''' applies them to a control.
    ''' </summary>
    Private m_fntBold As System.Drawing.Font
    Private m_fntUnBold As System.Drawing.Font

#End Region

#Region "イベント宣言"
    ''' <summary>閉じる指示後、非同期処理(Ｆ１～Ｆ７)の終了後にもう一度とじるボタンを押すイベント</summary>
    Private Event AfterBgwKick As AfterBgwKickEventHandler
#End Region

End Class
