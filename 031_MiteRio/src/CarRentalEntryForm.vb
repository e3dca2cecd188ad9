' Declares the shared state of the car lending entry screen, which inherits its base behaviour
' from FRM_COM01_001. Date and time editors with drop-down buttons cover the lending period,
' receipt date and out and in use dates, and labels show vehicle details. Constants fix digit
' limits for numeric input, default codes, the programs linked from the item code field, and the
' names of the report sheets. Fields hold the processing mode, permissions, the repository and
' saved copies of a rental record, and flags for printing and background work.
Option Explicit On

Imports Microsoft.VisualBasic
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors.Events
Imports FarPoint.Win.Spread
Imports MiteRio.FK02
Imports MiteRio.FK14
Imports MDL_FK14

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The lending period end is split into separate date and time editors, and the start pair
    ''' below follows the same layout.
    ''' </summary>
    Friend WithEvents txtKasiKikanToTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents txtKasiKikanToYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKasiKikanFrTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents txtKasiKikanFrYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtRyosyuYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSiyoInYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSiyoOutYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblCarLicenseNo As Label
    Friend WithEvents lblCarColor As Label
    Friend WithEvents lblCarNm As Label
    Friend WithEvents lblCarSyuFlNm As Label
    Friend WithEvents cboKanriNo As Ctl_GcColorCombo
    Friend WithEvents lblDenpyoInfo As Label

#Region "定数定義"
    '画面名
    Private Const C_GAMEN_NAME As String = "自動車貸渡入力"

    ' 金額入力時の桁数管理
    Private Const C_NINZU_KETA_MAX As Integer = 2                               ' 人数の桁数

    ' 車両情報にて用いる定数
    Private Const C_SIYO_KYORI_KETA_MAX As Integer = 7                          ' 使用キロメーターの桁数
    ''' <summary>
    ''' Hours allow five digits and minutes a separate two-digit field, so usage time is entered as
    ''' two numbers rather than one.
    ''' </summary>
    Private Const C_SIYO_HOUR_KETA_MAX As Integer = 5                           ' 使用時間の桁数
    Private Const C_SIYO_MINUTE_KETA_MAX As Integer = 2                         ' 分数の桁数

    ' 基本料金にて用いる定数
    Private Const C_KIHON_HOUR_KETA_MAX As Integer = 3                          ' 基本時間の桁数

    ' 超過料金にて用いる定数
    Private Const C_OVER_HOUR_KETA_MAX As Integer = 3                           ' 超過時間の桁数
    ''' <summary>
    ''' Overtime hours carry two decimal digits beside the three-digit limit, so part-hours can be
    ''' entered.
    ''' </summary>
    Private Const C_OVER_HOUR_KETA_SYOSU As Integer = 2                         ' 超過時間の小数桁数
    Private Const C_OVER_KYORI_KETA_MAX As Integer = 3                          ' 超過キロメーターの桁数

    ' ガス料金にて用いる定数
    Private Const C_GAS_KETA_MAX As Integer = 4                                 ' ガス料の桁数
    ''' <summary>
    ''' The gas charge likewise takes two decimal digits beside its four-digit limit.
    ''' </summary>
    Private Const C_GAS_KETA_SYOSU As Integer = 2                                 ' ガス料の小数桁数

    Private Const C_ZEIRITU_KETA_MAX = 3
    ' 明細部の件数定義
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2                           ' 時間一行の表示件数

    ''' <summary>
    ''' Item name used for the consumption-tax line.
    ''' </summary>
    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

    ''' <summary>
    ''' Order state used by default, taken from FKDef.genmJyuState.
    ''' </summary>
    Private Const C_JYU_STATE_DEF As FKDef.genmJyuState = FKDef.genmJyuState.Jutyu

    '入荷区分初期値
    Private Const C_MIT_NOUNYUKIGEN_CD_DEF As String = "001"                     '入荷区分初期値 納入期限
    Private Const C_MIT_NOUNYUBASYO_CD_DEF As String = "002"                     '入荷区分初期値 納入場所
    Private Const C_MIT_TORIHIKI_CD_DEF As String = "003"                     '入荷区分初期値 取引約定
    Private Const C_MIT_YUKOKIGEN_CD_DEF As String = "004"                     '入荷区分初期値 有効期限

    '貸渡し明細の排他区分・変更区分
    Private Const C_HAIT_KBN_DEF As String = "1000"                         '排他区分初期値 貸渡し明細
    Private Const C_HENK_KBN_DEF As String = "1000"                         '変更区分初期値 貸渡し明細

    '品名CDリンクカスタムの呼び出し先PGID
    Private Const C_HINMST_PGID As String = "M52"
    ''' <summary>
    ''' Each program ID is paired with the executable that carries it, M52 with FkHb_M52.exe and M57
    ''' with FkHb_M57.exe.
    ''' </summary>
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
    Private Const C_TANPIN_PGID As String = "M57"
    Private Const C_TANPIN_EXENAME As String = "FkHb_M57.exe"

    '帳票のシート名
    Private Const C_XLS_SHEET_NM_KASIWATASISYOU As String = "貸渡証"
    ''' <summary>
    ''' The three sheet names are the values that m_nowDocNm can hold while a sheet is processed.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_RYOSYU As String = "領収書"
    Private Const C_XLS_SHEET_NM_KASIWATASIBO As String = "貸渡簿"

#End Region


#Region "WindowsAPI"

    ''' <summary>
    ''' Sleep blocks the calling thread for the given milliseconds; called on the UI thread, the
    ''' form stops responding for that time.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Int32)
#End Region

#Region "変数定義"
    Private m_Mode As MyMode                                                    ' 現在の画面処理モード
    Private m_Kengen As typKengen                                               ' 基本機能の権限
    Private m_GamenKyoka As typGamenKyoka                                       ' 画面・項目制御

    Private m_Target As typTarget
    Private m_TargetJyu As typTargetJyu                                         ' 対象データ

    'ボタン使用権限
    Private m_nKyokaKbn_HinMst As Integer
    ''' <summary>
    ''' Permission levels for the item master and single-item link buttons, matching the two program
    ''' IDs above.
    ''' </summary>
    Private m_nKyokaKbn_Tanpin As Integer

    Private carSlipClass As CarRentalRepository
    Private m_clsJyu As CLS_D06_Jyu                                             ' 受注操作用
    ''' <summary>
    ''' Two saved copies of a rental record, held side by side as old and new states.
    ''' </summary>
    Private m_CarOld As CarRentalRepository.CarRentalRecord                     ' 退避用
    Private m_CarNew As CarRentalRepository.CarRentalRecord                     ' 退避用
    ''' <summary>
    ''' Saved list of tax classification master records.
    ''' </summary>
    Private m_KazeiAll() As gtypFK14Kazei                            ' 課税区分マスタ退避用
    Private m_Saiban As typSaiban

    Private m_Tanto As gtypTanto_Rec
    Private m_Toksk As gtypToksk_Rec

    Private m_BgKousin As typBgKousinInfo                                       ' パラメタ

    ''' <summary>
    ''' Parameter structure for a background start that does not wait.
    ''' </summary>
    Private m_BgKick_NoWait As typBgKickInfo                                    ' パラメタ
    Private m_KjnDate As typKjnDate                                             ' システム基準日
    Private m_nowDocNm As String                                                ' 処理中のシート名
    ''' <summary>
    ''' Stays true only while printing is actually running after the print button is pressed.
    ''' </summary>
    Private m_bPrintFl As Boolean                                               ' 印刷中(印刷ボタンを押されて実際に印刷処理をしている間)はtrue
    ''' <summary>
    ''' Public, so code outside the form can set the report template name.
    ''' </summary>
    Public m_ExcelTemplateNm As String ' 帳票雛形名
#End Region


End Class
