' Declares, as part of a designer-generated partial class derived from FRM_COM01_001, the
' constants, state fields and event-wired controls that the rest of the form works with. The
' constants give FarPoint Spread style names as string keys, plus the upper and lower bounds and
' digit limits for the acquisition amount and the useful-life years. The fields hold a list of
' CLS_M52_Hin.gtypHin records, the active spread row, column and editor, fixed column indexes, the
' screen mode, a default classification code and a DataTable for the variety dropdown.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' Style name for the delete check column. Like the other style names, it is a plain string
    ''' key, so two constants with the same text would refer to one and the same named style.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"

    ''' <summary>
    ''' 文字スタイル名定数
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' 文字（右詰め）スタイル名定数
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styRight"
    ''' <summary>
    ''' 複数行テキストスタイル
    ''' </summary>
    Private Const C_STYLENAME_TEXT_MULTILINE As String = "styTextMultiLine"
    ''' <summary>
    ''' 日付スタイル名定数
    ''' </summary>
    Private Const C_STYLENAME_YMD As String = "styYmd"

    ''' <summary>
    ''' 整数スタイル名定数
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>
    ''' These four style names have no summaries. They follow the same pattern of distinct string
    ''' values so each one can be looked up separately.
    ''' </summary>
    Private Const C_STYLENAME_IRISUR As String = "styIrisur"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTnk"

    '取得金額の最大、最少
    Private Const C_SYUTOKU_KIN_MAX As Integer = &H3B9AC9FF        '999999999
    ''' <summary>
    ''' The lower bound of zero rules out negative acquisition amounts. Both bounds fit in Integer,
    ''' whose maximum is 2147483647.
    ''' </summary>
    Private Const C_SYUTOKU_KIN_MIN As Integer = 0
    ''' <summary>
    ''' The digit limit agrees with the maximum: 999999999 has exactly 9 digits. Input that keeps to
    ''' 9 digits therefore stays within C_SYUTOKU_KIN_MAX and can never overflow an Integer.
    ''' </summary>
    Private Const C_SYUTOKU_KIN_KETA_MAX As Integer = 9

    '耐用年数の最大、最少
    Private Const C_TAIYO_NENSU_MAX As Integer = 999
    ''' <summary>
    ''' Zero is allowed as a useful-life value, so the range is 0 to 999 inclusive.
    ''' </summary>
    Private Const C_TAIYO_NENSU_MIN As Integer = 0
    ''' <summary>
    ''' The limit of 3 digits matches the 3 digits of C_TAIYO_NENSU_MAX, 999, so the digit check and
    ''' the range check accept the same largest value.
    ''' </summary>
    Private Const C_TAIYO_NENSU_KETA_MAX As Integer = 3

#End Region

#Region "変数"

    ''' <summary>
    ''' 商品情報クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_hinData As List(Of CLS_M52_Hin.gtypHin)


    ''' <summary>
    ''' 詳細(一覧を含む)の高さ（使用していない）
    ''' </summary>
    ''' <remarks></remarks>
    Private m_grpSyosaiHeight As Integer


    ''' <summary>
    ''' 現在の対象(AAA:品目 BBB:品種)
    ''' </summary>
    ''' <remarks>コードチェック等で使用する</remarks>
    Private m_curTaisyo As FRM_M52_001.enmTaisyo


    ''' <summary>
    ''' 現在スプレッド上でアクティブになっている行
    ''' </summary>
    ''' <remarks></remarks>
    Private m_curRow As Integer

    ''' <summary>
    ''' 現在スプレッド上でアクティブになっている列
    ''' </summary>
    ''' <remarks></remarks>
    Private m_curCol As Integer

    ''' <summary>
    ''' 現在スプレッド上でアクティブになっているエディタコントロール
    ''' </summary>
    ''' <remarks>GotFocus,LostFocus時にセットされる</remarks>
    Private m_curEditor As Control


    ''' <summary>
    ''' chgcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_chgCol As Integer

    ''' <summary>
    ''' delcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_delCol As Integer

    ''' <summary>
    ''' cdcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_cdCol As Integer

    ''' <summary>
    ''' nmcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nmCol As Integer

    ''' <summary>
    ''' rmcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_rmCol As Integer

    ''' <summary>
    ''' trkcolは常に固定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_trkCol As Integer

    ''' <summary>
    ''' 画面モード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mode As MyMode

    ''' <summary>
    ''' デフォルト品物分類１コード（品目マスタの表示順最小、最大、最初）
    ''' </summary>
    ''' <remarks>新規の場合初期値にセットする。</remarks>
    Private m_DefaultHinBnrCd1 As String

    ''' <summary>
    ''' 品種プルダウン用データテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_dtHinSyu As DataTable
#End Region

    ''' <summary>
    ''' Container field in the standard Windows Forms designer pattern; components created with the
    ''' form can be registered here and released together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so methods with a Handles clause for it stay
    ''' attached to whatever instance is assigned to the field. Replacing the instance moves those
    ''' handlers to the new one.
    ''' </summary>
    Friend WithEvents txtTaniJur As Ctl_GcColorNum
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents lblRentalTanka As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents cboTaniNm As Ctl_GcColorCombo
    ''' <summary>
    ''' BackgroundWorker runs its DoWork handler on a thread-pool thread, so that handler must not
    ''' touch these controls directly. Progress and completion events are raised on the thread that
    ''' started the worker when that thread is the UI thread.
    ''' </summary>
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranTaniNm As Ctl_GcColorCombo
    Friend WithEvents radSiyoOn As Ctl_ColorRadio
    Friend WithEvents radSiyoOff As Ctl_ColorRadio
    Friend WithEvents lblHinBnr3Title As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Side buttons for the GrapeCity editors. They are declared as fields only so that event
    ''' handlers can be attached to them by name.
    ''' </summary>
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton21 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    ''' <summary>
    ''' Three radio buttons declared together. Radio buttons that share a container are mutually
    ''' exclusive, so only one of the three can be checked at a time.
    ''' </summary>
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents txtComment As Ctl_GcColorText
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents picHinGazo As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtHuriTnkNukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton28 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label51 As Label
    Friend WithEvents txtZaikoTnkNuki As Ctl_GcColorNum
    Friend WithEvents DropDownButton33 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtMessonTnkNuki As Ctl_GcColorNum
    Friend WithEvents DropDownButton31 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label54 As Label
    Friend WithEvents txtGazoPath As Ctl_GcColorText
    ''' <summary>
    ''' Button placed next to txtGazoPath; its Click event is available to a Handles clause because
    ''' the field is WithEvents.
    ''' </summary>
    Friend WithEvents btnGazoSansyo As Button
    Friend WithEvents Label30 As Label
    Friend WithEvents txtHinCd_Accessory_2 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_Accessory_1 As Ctl_GcCdBox
    Friend WithEvents Label57 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents Label74 As Label

End Class
