' Declares the controls, constants and fields of a form derived from FRM_COM01_001, and releases
' its components on disposal. The declared controls are a search panel with code boxes, a date
' range, combo boxes, radio buttons and a preview check box, plus a spread grid and a report
' object. The constants fix style names, program IDs, Excel sheet names and a row-and-column
' layout. Fields hold a mode, permission levels and executable paths for six related programs,
' along with the layout currently applied.
Imports CASTCommon
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Text
Imports GrapeCity.Spread.Excel
Imports GrapeCity.Spread
Imports GrapeCity.Spread.Excel.IO
Imports GrapeCity.Spread.Excel.AutoFilter
Imports GrapeCity.Spread.Excel.SheetOutline
Imports GrapeCity.Win.Editors.Win32
Imports GrapeCity.Win.Editors.Events
Imports System.ComponentModel
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid that shows the results; spdMain_Sheet1 is its sheet view.
    ''' </summary>
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblTikuTitle As System.Windows.Forms.Label
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblCase As System.Windows.Forms.Label
    Friend WithEvents cboTyohyoSyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    ''' <summary>
    ''' The two radio buttons share pnlMark as their container, so checking one clears the other.
    ''' </summary>
    Friend WithEvents radEigyoZaiko As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCyoboZaiko As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblKanriNoTitle As System.Windows.Forms.Label
    Friend WithEvents cboKanriNo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Declared as one row per grid entry.
    ''' </summary>
    Private Const C_SPD_ROWS As Integer = 1

    '■■■ 履歴 ■■■

    Private Const C_JYUINP_PGID As String = "D06"

    Private Const C_URIINP_PGID As String = "D11"

    Private Const C_SIRINP_PGID As String = "D31"

    Private Const C_NSKINP_PGID As String = "D41"

    Private Const C_KENINP_PGID As String = "D53"

    Private Const C_SEBINP_PGID As String = "D55"

    ''' <summary>
    ''' Sheet name pair matching the EIGYO and TYOBO column counts below.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_EIGYO As String = "商品台帳_営業在庫"
    Private Const C_XLS_SHEET_NM_TYOBO As String = "商品台帳_帳簿在庫"

    ''' <summary>
    ''' Template layout: data starts at row 9 with one row per record, and the EIGYO and TYOBO
    ''' sheets differ only in column count, 20 against 14.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS_EIGYO As Integer = 20
    Private Const C_DSN_COLS_TYOBO As Integer = 14
    Private Const C_DSN_PAGEROW As Integer = 32 '32行（ヘッダ含む） 
    ''' <summary>
    ''' The leading backslash lets the name be appended directly to a folder path that has no
    ''' trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>遷移モード</summary>
    Private m_mode As MyMode

    Private m_hinKei As KeiStruct '品目計キー情報
    Private m_tanpinKei As KeiStruct '単品計キー情報
    ''' <summary>
    ''' Permission level and executable path for each related program, keyed by the matching ID
    ''' constant.
    ''' </summary>
    Private m_nKyokaKbn_JyuInp As Integer
    Private m_nKyokaKbn_UriInp As Integer
    Private m_nKyokaKbn_SirInp As Integer
    Private m_nKyokaKbn_NskInp As Integer
    Private m_nKyokaKbn_KenInp As Integer
    Private m_nKyokaKbn_SebInp As Integer
    Private m_exePath_JyuInp As String
    Private m_exePath_UriInp As String
    Private m_exePath_SirInp As String
    Private m_exePath_NskInp As String
    Private m_exePath_KenInp As String
    Private m_exePath_SebInp As String

    ''' <summary>スプレッドの表示行数</summary>
    Private m_spdRows As Integer

    '  帳票EXCEL出力用変数
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Public, so code outside this class can set or read the template name.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '帳票フォーマット用
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' Runtime copies of the C_DSN_ layout values; the column count has to match whichever sheet
    ''' name is stored in m_Design_ShtNm.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no container was created, so the check prevents a null
        ' call; on the finalizer path, where disposing is False, it is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
