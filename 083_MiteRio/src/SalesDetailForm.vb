' Partial form class for the sales detail report, holding its designer controls, constants and
' working state. It inherits from FRM_COM01_001 and cleans up its designer components when
' disposed. The controls cover the search criteria (from/to date pairs, from/to code boxes, combo
' boxes, a text box and a preview check box), a spread grid with three sheet views, an Excel
' report component and a shortcut component. Private fields keep the screen mode, the permission
' value and executable path for the sales input program, the DataSet returned by the detail
' creation step, references to the detail and total sheets, and the Excel output row count.
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Imports AdvanceSoftware.VBReport

''' <summary>"売上明細表"フォーム</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing is True) and only if the
        ' designer created a container, so a finalizer call or a form with no components skips
        ' this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the inherited form still releases its own resources
        ' when this class has nothing to dispose.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with a Handles clause attach automatically whenever one of
    ''' these fields is assigned a control, so replacing a field's value moves the event wiring with
    ''' it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents Label6 As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTokskCdFr As Ctl_GcCdBox
    Friend WithEvents lblTokskRmFr As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents lblGotantouHukumu As Label
    Friend WithEvents lblGotantouTitle As Label
    Friend WithEvents txtGenbaNm As Ctl_GcColorText
    Friend WithEvents Label8 As Label
    Friend WithEvents txtTokskCdTo As Ctl_GcCdBox
    Friend WithEvents lblTokskRmTo As Label
    Friend WithEvents txtSimeYmdTo As Ctl_GcColorDate
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSimeYmdFr As Ctl_GcColorDate
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label12 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcCdBox

    '**'****************************************************************************'* 定数定義
    '**'****************************************************************************'
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Each style constant is a distinct string, so two styles never collide on the same name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' This program ID and executable name belong with the permission value and path fields below,
    ''' which together hold what the form needs to reach the sales input program.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11" '売上入力のPGID
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe" '売上入力のEXE名

    '出力Excel定義ファイル名
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_売上明細表ExpFmt.txt"
    '出力Excelデータファイル名 
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_売上明細表ExpData.txt"

    ''' <summary>
    ''' This single integer is the height used for the grid's column headers, so changing it changes
    ''' every place that refers to the constant.
    ''' </summary>
    Private Const C_SPD_COLHD_HEIGHT As Integer = 21

    '**'****************************************************************************'* 変数
    ''' <summary>画面モード</summary>
    Private m_mode As MyMode

    ''' 使用許諾区分:売上入力
    Private m_nKyokaKbn_UriInp As Integer
    ''' 売上入力パス
    Private m_exePath_UriInp As String

    ''' <summary>データセット(売上明細書作成処理戻り値)</summary>
    Private _dataSet As DataSet

    ''' <summary>明細シート</summary>
    Private _detailSheet As FarPoint.Win.Spread.SheetView
    ''' <summary>総計用シート-税区分別</summary>
    Private m_shtSum As FarPoint.Win.Spread.SheetView
    ''' <summary>総計用シート-税率別</summary>
    Private m_shtSum_Zei As FarPoint.Win.Spread.SheetView

    ''' <summary>Excel出力行数 </summary>
    Private m_xlsOutRowCount As Integer

End Class
