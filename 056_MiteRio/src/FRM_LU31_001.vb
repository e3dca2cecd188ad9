' Declares the designer-generated half of a partial form class that inherits FRM_COM01_001: its
' controls, its constants and its member state. The controls are a Spread grid with a single
' sheet, two date boxes for a From/To period, two code boxes for a From/To range, two radio-button
' pairs in separate panels, check boxes, combos, buttons and a report component. The constants
' describe four printable sheet layouts, two launchable program IDs and a conversion macro. The
' fields hold datasets, totals, permission values, executable paths and one chosen layout shared
' by the form's other members.
Imports System.Text
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports AdvanceSoftware.VBReport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check is needed because the designer leaves components as Nothing when no
        ' container-owned components exist, and because disposing is False on the finalizer path,
        ' where managed members must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every path, whether or not disposing is True, so inherited
        ' cleanup always runs.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkGenbaJun As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSimeKikan_Uri As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriKikan_Uri As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkToksk_Out As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboTokJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents radSimeKikan_Nyu As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriKikan_Nyu As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo

    '================================================================================
    '   Const & Member宣言
    '================================================================================

#Region "Const value"

    '=========================================================
    ' Spread定数
    '=========================================================
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Each grid record spans this many Spread rows, matching C_DSN_ROWS for the printed sheets.
    ''' </summary>
    Private Const C_SPD_ROWS As Integer = 2 '行数 

    '=========================================================
    '明細行用 定数
    '=========================================================
    '起動プログラムID 設定
    Private Const C_URIINP_PGID As String = "D11" '売上入力プログラムID
    ''' <summary>
    ''' Each program ID is a short code, and the related permission and path fields below come in
    ''' the same pair, with one for each ID.
    ''' </summary>
    Private Const C_NYKINP_PGID As String = "D71" '入金入力プログラムID

    ''' <summary>
    ''' If each detail takes C_DSN_ROWS (2) rows from C_DSN_START_ROW (9), 26 details fill rows 9
    ''' through 60, which stays inside the 61-row page.
    ''' </summary>
    Private Const C_DSN_MAISAI_CNT As Integer = 26 '得意先元帳シート１枚に記載可能な明細数

    Private Const C_DSN_START_ROW As Integer = 9 '印字開始行
    Private Const C_DSN_ROWS As Integer = 2 '行数 

    '得意先元帳シートColumNo
    Private Const C_XLS_SHEET_NM As String = "得意先元帳" '得意先元帳　シート名
    ''' <summary>
    ''' All four layouts share a 61-row page and differ only in column count. The full layout has 15
    ''' columns, the two single-omission layouts have 14, and the layout omitting both items has 13.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 61 '得意先元帳　1ページの行数
    Private Const C_DSN_COLS As Integer = 15 '得意先元帳　列数

    '得意先元帳_消込なし シート名
    Private Const C_XLS_SHEET_NM_KESINASI As String = "得意先元帳_消込なし" '得意先元帳_消込なし　シート名
    Private Const C_DSN_PAGEROW_KESINASI As Integer = 61 '得意先元帳_消込なし　1ページの行数
    Private Const C_DSN_COLS_KESINASI As Integer = 14 '得意先元帳_消込なし　列数

    '得意先元帳_残高なし シート名
    Private Const C_XLS_SHEET_NM_ZANNASI As String = "得意先元帳_残高なし" '得意先元帳_残高なし　シート名
    Private Const C_DSN_PAGEROW_ZANNASI As Integer = 61 '得意先元帳_残高なし　1ページの行数
    Private Const C_DSN_COLS_ZANNASI As Integer = 14 '得意先元帳_残高なし　列数

    '得意先元帳_消込_残高なし　シート名
    Private Const C_XLS_SHEET_NM_KESI_ZANNASI As String = "得意先元帳_消込_残高なし" '得意先元帳_消込_残高なし　シート名
    Private Const C_DSN_PAGEROW_KESI_ZANNASI As Integer = 61 '得意先元帳_消込_残高なし　1ページの行数
    Private Const C_DSN_COLS_KESI_ZANNASI As Integer = 13 '得意先元帳_消込_残高なし　列数

    'Dim XLSファイル変換時マクロファイル宣言
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "Member"

    'フォーム状態
    Private m_mode As MyMode

    ''' <summary>
    ''' m_ds, m_dsZan and m_dsKesi are kept as separate datasets, so each query result stays
    ''' independent of the others.
    ''' </summary>
    Private m_ds As DataSet
    '2020/04/24 得意先元帳に消込のみのデータを追加する START ============================
    Private m_dsZan As DataSet      '残データ取得用DataSet
    Private m_dsKesi As DataSet      '消込データ取得用DataSet
    '2020/04/24 得意先元帳に消込のみのデータを追加する END   ============================
    Private m_denKei As KeiStruct
    Private m_tokKei As KeiStruct

    Private m_nKyokaKbn_UriInp As Integer
    Private m_nKyokaKbn_NykInp As Integer

    Private m_exePath_UriInp As String
    Private m_exePath_NykInp As String

    'バグ 2009/01/16

    Private m_outPageCount As Integer
    ''' <summary>
    ''' Counts rows written during spreadsheet output so that page breaks can be placed against the
    ''' page-row constants.
    ''' </summary>
    Private m_xlsOutRowCount As Integer 'Excel印字時の行数(2014/12/07ソース解析で追加) 
    ''' <summary>
    ''' This is Public, unlike the other fields, so it can be read or set from outside the form.
    ''' </summary>
    Public m_ExcelTemplateNm As String 'Excel印字用テンプレート名(2014/12/07ソース解析で追加) 

    ''' <summary>
    ''' These five fields hold a single layout taken from one of the constant groups above. Code
    ''' that reads them works the same way whichever sheet is chosen, provided they are set before
    ''' printing.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#End Region

End Class
