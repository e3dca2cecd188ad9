' Declares the state of a sales-entry form (screen name constant 売上入力) derived from
' MiteRio.FRM_COM01_001: its controls, fixed codes and style-name keys, the records it loads and
' edits, and two private completion events. Being a Partial class marked DesignerGenerated, every
' field here is shared with all other parts of the class and is treated as designer-held. The
' sales header is kept twice, m_UriOld as read from the database and m_UriNew as held on screen,
' so the stored and edited versions sit side by side. Background work uses a BackgroundWorker, a
' Thread for note printing and a native Sleep, so part of its state is touched off the UI thread.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.ComponentModel

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because it is declared WithEvents, any method with a Handles clause for its events is
    ''' attached whenever the field is assigned; BackgroundWorker raises DoWork on a pool thread, so
    ''' a DoWork handler must not touch the form's controls directly.
    ''' </summary>
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnGenkaOnly As System.Windows.Forms.Button
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend WithEvents fields like these are visible to the rest of the assembly and rewire their
    ''' Handles-clause handlers on reassignment, so replacing a control instance at run time keeps
    ''' its event handling.
    ''' </summary>
    Friend WithEvents cboEditor_KanriNo As Ctl_GcColorCombo
    Friend WithEvents pnlSokuden As System.Windows.Forms.Panel
    Friend WithEvents chkSokudenNhn As Ctl_ColorCheck
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents lblTokskSime As System.Windows.Forms.Label
    Friend WithEvents lblhosyoSeiqKbnNm As System.Windows.Forms.Label
    Friend WithEvents lblhosyoSeiqKbn_Title As System.Windows.Forms.Label
    Friend WithEvents txtKensyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblKensyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtSeibiUriNo As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    ''' <summary>
    ''' spd1 is the FarPoint Spread grid and spd1_Main a SheetView on it; the style-name constants
    ''' below are plain string keys, so any name used to look up a style must match them exactly.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents cboSimeType As Ctl_GcColorCombo
    Friend WithEvents lblSimeType_Title As Label


#Region "定　数　宣　言"

    ''' <summary>売上入力(この定数は各プロジェクト毎に実装の要否を検討せよ)</summary>
    Private Const C_GAMEN_NAME As String = "売上入力"
    ''' <summary>明細２段表示（行高計算用）</summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2
    ''' <summary>
    ''' A Const Boolean with no summary: branches that test it are fixed at build time, so changing
    ''' the behaviour it gates means editing this value and rebuilding.
    ''' </summary>
    Private Const C_IS_COPY_TEKI_ON_RELAYINPUT As Boolean = True

    ''' <summary>売上伝票輸送区分のデフォルト値(入力要件書の仕様を参照)</summary>
    Private Const C_HAIT_KBN_DEF As String = "1000"
    ''' <summary>売上伝票運賃の返品区分のデフォルト値(入力要件書の仕様を参照)</summary>
    Private Const C_HENK_KBN_DEF As String = "1000"
    ''' <summary>得意先マスタ：プログラムID</summary>
    Private Const C_TOKMST_PGID As String = "M32"
    ''' <summary>現場マスタ：プログラムID</summary>
    Private Const C_GENBAMST_PGID As String = "M33"
    ''' <summary>品名マスタ：プログラムID</summary>
    Private Const C_HINMST_PGID As String = "M52"
    ''' <summary>品名マスタ：実行モジュール名</summary>
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
    ''' <summary>機材運賃抽出一覧：プログラムID</summary>
    Private Const C_KIZAILST_PGID As String = "LG03"
    ''' <summary>予定一覧表：プログラムID</summary>
    Private Const C_YOTEILST_PGID As String = "LG01"
    ''' <summary>納品一覧表：プログラムID</summary>
    Private Const C_NHNLST_PGID As String = "DL11"
    ''' <summary>受渡一覧表</summary>
    Private Const C_JYUDSP_PGID As String = "D06S"

    ''' <summary>スタイル定数: チェックボックス</summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>スタイル定数: 文字列</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>スタイル定数: 文字列(中央寄)</summary>
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    ''' <summary>スタイル定数: 文字列(右寄)</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''' <summary>スタイル定数: 日付</summary>
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>スタイル定数: 金額</summary>
    Private Const C_STYLENAME_KIN As String = "styKin"
    ''' <summary>スタイル定数: 整数</summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>スタイル定数: 整数、但し0非表示</summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    ''' <summary>スタイル定数: 数量</summary>
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>スタイル定数: 重量</summary>
    Private Const C_STYLENAME_JUR As String = "styJur"
    ''' <summary>スタイル定数: 単価(四捨五入)</summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    ''' <summary>スタイル定数: 単価(四捨五入)</summary>
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"
    ''' <summary>スタイル定数: 単価(四捨五入):原価</summary>
    Private Const C_STYLENAME_GENKA As String = "styGenka"

#End Region

#Region "メンバー変数の定義"

    ''' <summary>
    ''' Grid information of type SpdComm2.gtypSpdInfo, kept per form instance alongside spd1 and
    ''' spd1_Main declared above.
    ''' </summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    ''' <summary>入力コントロール格納用</summary>
    Private m_curEditor As Control
    ''' <summary>入力モード</summary>
    Private m_Mode As MyMode
    ''' <summary>制御権限(取得先はSEC)</summary>
    Private m_Kengen As typKengen
    ''' <summary>画面許可(取得先はSEC)</summary>
    Private m_GamenKyoka As typGamenKyoka
    ''' <summary>フォーム呼出し元に返す情報</summary>
    Private m_Target As typTarget

    ''' <summary>マスタ起動方法区分(得意先マスタ)</summary>
    Private m_nKyokaKbn_TokMst As Integer
    ''' <summary>マスタ起動方法区分(現場マスタ)</summary>
    Private m_nKyokaKbn_GenbaMst As Integer
    ''' <summary>マスタ起動方法区分(品名マスタ)</summary>
    Private m_nKyokaKbn_HinMst As Integer
    ''' <summary>マスタ起動方法区分(機材運賃抽出一覧)</summary>
    Private m_nKyokaKbn_KizaiLst As Integer
    ''' <summary>マスタ起動方法区分(予定一覧表)</summary>
    Private m_nKyokaKbn_YoteiLst As Integer
    ''' <summary>マスタ起動方法区分(納品一覧表)</summary>
    Private m_nKyokaKbn_NhnLst As Integer
    ''' <summary>マスタ起動方法区分(受渡一覧表)</summary>
    Private m_nKyokaKbn_JyuDsp As Integer

    ''' <summary>売上データCLS</summary>
    Private m_clsUri As CLS_D11_Uri
    ''' <summary>受注データCLS（日付チェック、完了チェック用）</summary>
    Private m_clsJyu As CLS_D06_Jyu
    ''' <summary>得意先マスタデータCLS</summary>
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>回収パターンマスタCLS</summary>
    Private m_clsKaisyu As CLS_M23_Kaisyu


    ''' <summary>ＤＢ読込み時の売上ヘッダデータ</summary>
    Private m_UriOld As CLS_D11_Uri.gtypUriHd
    ''' <summary>画面(メモリ)内の売上ヘッダデータ</summary>
    Private m_UriNew As CLS_D11_Uri.gtypUriHd


    ''' <summary>得意先マスタレコード（Select後）</summary>
    Private m_Toksk As CLS_M32_Toksk.gtypToksk
    ''' <summary>得意先マスタレコード（回収抽出用）</summary>
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk
    ''' <summary>現場マスタレコード（Select後）</summary>
    Private m_GenbaRec As FK02.gtypGenba_Rec
    ''' <summary>消費税マスタレコード（Select後）</summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    ''' <summary>付番マスタレコード（Select後）</summary>
    Private m_Saiban As FKDef.typSaiban
    ''' <summary>担当者マスタレコード（Select後）</summary>
    Private m_Tanto As FK02.gtypTanto_Rec
    ''' <summary>伝票区分マスタレコード(売上用全件)</summary>
    Private m_DenkuUriAll() As FK07.gtypFK07Denku
    ''' <summary>伝票区分マスタレコード(売上用 C_DenKBN_URI)</summary>
    Private m_Denku() As FK07.gtypFK07Denku
    ''' <summary>初期値とすべき伝票区分の配列インデックス</summary>
    Private m_nInitDenkuIdx As Integer
    ''' <summary>品種マスタレコード(SPDコンボに設定する単価表示行用)</summary>
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu
    ''' <summary>配送区分マスタレコード(売上用)</summary>
    Private m_HaitKbn() As FK07.gtypFK07HaiHen
    ''' <summary>返送区分マスタレコード(売上用)</summary>
    Private m_HenkKbn() As FK07.gtypFK07HaiHen
    ''' <summary>単位マスタレコード(売上用)</summary>
    Private m_Tani() As FK07.gtypFK07Tani
    ''' <summary>課税区分マスタレコード(売上用)</summary>
    Private m_KazeiUri() As FK07.gtypFK07Kazei

    ''' <summary>品名マスタレコード(行追加用)</summary>
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    ''' <summary>倉庫マスタレコード(行追加用)</summary>
    Private m_MeisaiInput_Souko As FK02.gtypSouko_Rec
    ''' <summary>仕入先マスタレコード(行追加用)</summary>
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    ''' <summary>PreValの各種保存用フォルダ</summary>
    Private m_PreVal As typPreVal
    ''' <summary>明細額計</summary>
    Private m_BdTotal As typBdTotal

    ''' <summary>速伝で納品書発行を行うことを許可された？</summary>
    Private m_bLetSokudenNouhin As Boolean

    ''' <summary>売上データ更新時にBACKSTAGE処理にRUNで渡す情報</summary>
    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' Separate waiting and no-wait fields let a pending request of one kind keep its information
    ''' while a request of the other kind is set up; this one matches by name the no-wait worker
    ''' declared above only in its suffix.
    ''' </summary>
    Private m_BgKick_WithWait As typBgKickInfo
    ''' <summary>
    ''' Assigning new information here while bgwKick_NoWait is still running means the worker and
    ''' the UI thread both touch the same field.
    ''' </summary>
    Private m_BgKick_NoWait As typBgKickInfo

    ''' <summary>納品書印刷</summary>
    Private m_BgPrint_Nouhin As Thread
    ''' <summary>共通日付情報</summary>
    Private m_KjnDate As typKjnDate

    ''' <summary>締日チェック関連データ</summary>
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

    ''' <summary>対象アイテムの在庫チェック関連データ</summary>
    Private m_ZaikoChecked() As typZaikoChecked

#End Region

#Region "イベント定義"

    ''' <summary>
    ''' Private events can only be subscribed to inside this class, through a Handles Me clause or
    ''' AddHandler; RaiseEvent with no handler attached does nothing, so raising it is harmless when
    ''' nothing listens.
    ''' </summary>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    ''' <summary>
    ''' The same rules apply here: private, raised and handled only within this class, and silent
    ''' when no handler is attached.
    ''' </summary>
    Private Event AfterBgwKick As AfterBgwKickEventHandler
#End Region

    ''' <summary>
    ''' Blocks the calling thread for the given milliseconds via the Win32 Sleep export, with
    ''' Integer passed for the DWORD argument; called on the UI thread it stops the message loop, so
    ''' the form does not repaint or take input until it returns.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
End Class
