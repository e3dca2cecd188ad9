' Declarations for an estimate-entry form that inherits FRM_COM01_001: constants, form-scope
' state, two public events and the header input controls. Every method of the class shares these
' fields, so a value set in one place, such as the loaded estimate header or the permission flags,
' is what the others read. Fields written from background work and read by the form are kept in
' dedicated members such as m_PreVal and m_BdTotal.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GcBook = GrapeCity.Spreadsheet   '　2019/05/22 セルの色変更用

Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>このフォーム名</summary>
    Private Const C_GAMEN_NAME As String = "見積入力"

    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

    ''' <summary>
    ''' Defaults for a new estimate: the state enum value plus code strings. The codes are Strings,
    ''' not numbers, so leading zeros such as "003" survive comparison and display.
    ''' </summary>
    Private Const C_MIT_STATE_DEF As FKDef.genmMitState = FKDef.genmMitState.Mitumori
    Private Const C_NOUNYUKIGEN_CD_DEF As String = "003"
    Private Const C_TORIHIKI_CD_DEF As String = "001"
    Private Const C_YUKOKIGEN_CD_DEF As String = "002"
    Private Const C_HAIT_KBN_DEF As String = "2000"
    Private Const C_HENK_KBN_DEF As String = "2000"


    ''' <summary>
    ''' Each PGID/EXENAME pair names one external program by its ID and executable file, here and in
    ''' the pairs below.
    ''' </summary>
    Private Const C_TOKMST_PGID As String = "M32"
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"

    Private Const C_GENBAMST_PGID As String = "M33"
    Private Const C_GENBAMST_EXENAME As String = "FkHb_M33.exe"

    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"

    Private Const C_KIZAILST_PGID As String = "LG03"
    Private Const C_KIZAILST_EXENAME As String = "FkHb_LG03.exe"

    Private Const C_YOTEILST_PGID As String = "LG01"
    Private Const C_YOTEILST_EXENAME As String = "FkHb_LG01.exe"

    Private Const C_MITLST_PGID As String = "DL01"

    ''' <summary>
    ''' Style names act as lookup keys, so each value must stay distinct or two styles would resolve
    ''' to the same entry.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"

    Private Const C_STYLENAME_TEXT As String = "styText"

    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"

    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    Private Const C_STYLENAME_YMD As String = "styYmd"

    Private Const C_STYLENAME_KIN As String = "styKin"

    Private Const C_STYLENAME_INTEGER As String = "styNum"

    Private Const C_STYLENAME_SUR As String = "stySur"

    Private Const C_STYLENAME_JUR As String = "styJur"

    Private Const C_STYLENAME_TANKA As String = "styTanka"

    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"

    Private Const C_STYLENAME_GENKA As String = "styGenka"


#End Region

#Region "Window API"

    ''' <summary>
    ''' Win32 Sleep blocks the calling thread for the given number of milliseconds; called on the UI
    ''' thread, it freezes the form for that long.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

#End Region

#Region "フォーム変数"
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    Private m_curEditor As System.Windows.Forms.Control

    Private m_Mode As MyMode

    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka

    Private m_Target As typTarget

    'スレッドから操作するフォームコントロールの共通変数
    Private m_nKyokaKbn_TokMst As Integer
    ''' <summary>
    ''' One permission value per external program, matching the program IDs declared above.
    ''' </summary>
    Private m_nKyokaKbn_GenbaMst As Integer
    Private m_nKyokaKbn_HinMst As Integer
    Private m_nKyokaKbn_KizaiLst As Integer
    Private m_nKyokaKbn_YoteiLst As Integer
    Private m_nKyokaKbn_MitLst As Integer

    '見積リスト印刷中の管理変数

#End Region

#Region "グローバル変数（フォームスコープ）"
    Private m_clsMit As CLS_D01_Mit

    Private m_clsToksk As CLS_M32_Toksk

    '見積ヘッダー情報（排他制御・更新区分・採番メソッドの都合上Rec形式）
    Private m_MitOld As CLS_D01_Mit.gtypMitHd
    ''' <summary>
    ''' Old and new copies of the same header record type, so the header as loaded and the header
    ''' being edited can be held side by side.
    ''' </summary>
    Private m_MitNew As CLS_D01_Mit.gtypMitHd

    Private m_Toksk As CLS_M32_Toksk.gtypToksk
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk
    Private m_GenbaRec As FK02.gtypGenba_Rec

    ''' <summary>
    ''' Tax data held as an array, one element per entry.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Private m_Saiban As FKDef.typSaiban

    Private m_Tanto As FK02.gtypTanto_Rec

    Private m_dtTanpin As System.Data.DataTable '20210316

    '電区のコンボボックス選択候補（2017 インボイス対応）
    Private m_DenkuMit() As FK07.gtypFK07Denku       '見積の電区を全て入れておく
    Private m_nInitDenkuIdx As Integer    '新規入力も含めた初期選択インデックス


    Private m_Hinsyu() As FK07.gtypFK07Hinsyu

    Private m_HaitKbn() As FK07.gtypFK07HaiHen
    Private m_HenkKbn() As FK07.gtypFK07HaiHen
    Private m_Tani() As FK07.gtypFK07Tani
    Private m_KazeiUri() As FK07.gtypFK07Kazei

    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    Private m_MeisaiInput_Souko As FK02.gtypSouko_Rec
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    ''' <summary>スレッド間の情報渡し用（元から存在する制御用）</summary>
    Private m_PreVal As typPreVal

    ''' <summary>スレッド間の情報渡し用（新仕様）</summary>
    Private m_BdTotal As typBdTotal

    ''' <summary>速伝区分</summary>
    Private m_nSokudenType As enmSokudenType

    ''' <summary>非同期処理関数用の構造体を定義</summary>
    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' Two kick descriptors of the same type, one for calls that wait and one for calls that do
    ''' not, so the two kinds of work keep separate state.
    ''' </summary>
    Private m_BgKick_WithWait As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

    ''' <summary>
    ''' A dedicated Thread object, so estimate-list printing runs outside the UI thread; code
    ''' running on it must not touch controls directly.
    ''' </summary>
    Private m_BgPrint_Mit As Thread

    '作業日付管理 
    Private m_KjnDate As typKjnDate

#End Region

#Region "デリゲード"
    ''' <summary>mub_Com.bgw_Kousinの処理終了後に発生するイベント</summary>
    ''' <remarks>
    ''' 更新処理が終わった後に、保存した後の画面状態にするメソッドを呼び出す用
    ''' </remarks>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

    ''' <summary>
    ''' Raised in the same way as AfterBgwKousin, but for the kick path rather than the update path.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each header item follows one pattern: a code textbox, a name textbox, a DropDownButton and a
    ''' title label, as with genba, validity period, trading terms and delivery deadline below.
    ''' </summary>
    Friend WithEvents txtGenbaNm1 As Ctl_GcColorText
    Friend WithEvents txtGenbaCd As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblGenba_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents txtYukoKigenNm As Ctl_GcColorText
    Friend WithEvents txtYukoKigenCd As Ctl_GcColorText
    Friend WithEvents DropDownButton16 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblYukoKigen_Title As System.Windows.Forms.Label
    Friend WithEvents txtTorihikiNm As Ctl_GcColorText
    Friend WithEvents txtTorihikiCd As Ctl_GcColorText
    Friend WithEvents DropDownButton15 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTorihiki_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents txtJyuKakudo As Ctl_GcColorText
    Friend WithEvents lblJyuKakudo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlMitState As System.Windows.Forms.Panel
    ''' <summary>
    ''' Three state choices grouped inside pnlMitState; C_MIT_STATE_DEF supplies the default state
    ''' value.
    ''' </summary>
    Friend WithEvents radMitState_Kari As Ctl_ColorRadio
    Friend WithEvents radMitState_Sit As Ctl_ColorRadio
    Friend WithEvents radMitState_Mit As Ctl_ColorRadio
    Friend WithEvents lblMitState_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuRelayFl As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows the total amount; it is a Label, so the user cannot edit it directly.
    ''' </summary>
    Friend WithEvents lblGokeiKin As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents txtNounyuKigenNm As Ctl_GcColorText
    Friend WithEvents txtNounyuKigenCd As Ctl_GcColorText
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNounyuKigen_Title As System.Windows.Forms.Label

End Class
