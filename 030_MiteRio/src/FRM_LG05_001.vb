' Declares the designer half of a form derived from FRM_COM01_001: its WithEvents controls (a
' spread grid with three sheet views, a CellReport component, code, date and text boxes, a combo,
' check boxes and buttons), grid style names, Excel layout constants and the instance state the
' rest of the class uses. Because the controls are WithEvents fields, handlers elsewhere in the
' class can bind to them with Handles clauses. Dispose releases the designer component container
' and then always defers to the base form.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Text
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.CommonConst
Imports MiteRio.CommonClass
Imports MiteRio.CommonCustomClass
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LG05_001
    Inherits MiteRio.FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Three SheetView fields are declared beside this spread control, the third further down, so
    ''' code can address each sheet by its own field.
    ''' </summary>
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblGotantouHukumu As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As Ctl_GcColorText
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    ''' <summary>
    ''' The Fr and To date controls form a range pair here, and the HenkYotei pair below does the
    ''' same; neither declaration enforces any ordering between the two dates.
    ''' </summary>
    Friend WithEvents txtKikanYmdTo As Ctl_GcColorDate
    Friend WithEvents txtKikanYmdFr As Ctl_GcColorDate
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblHenkYmdTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkMiHenk As Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtHenkYoteiYmdTo As Ctl_GcColorDate
    Friend WithEvents txtHenkYoteiYmdFr As Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents lblSoukoTitle As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblGenbaRm As System.Windows.Forms.Label
    Friend WithEvents txtGenbaCd As Ctl_GcCdBox
    Friend WithEvents Label14 As System.Windows.Forms.Label

    'グリッド用定数
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names are plain string keys, so renaming one means changing every place it is
    ''' registered and applied, since a mismatch is not caught when compiling.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_JYU_PGID As String = "D06"                '受入詳細

    '< 共通宣言エリア >---------------------------------------------------------------------------------

    'エクセルヘッダー部分の行数
    Private Const C_DSN_ROWS As Integer = 1
    'エクセルデータ出力開始行
    Private Const C_DSN_START_ROW As Integer = 9
    'エクセル１シートの最大行数
    Private Const C_DSN_PAGEROW As Integer = 37
    '使用するシートの名前を設定
    Private Const C_XLS_SHEET_NM As String = "貸出一覧表"
    '貸出一覧表の列数を設定
    Private Const C_DSN_COLS As Integer = 19
    '品名コード列番号
    Private Const C_COL_HIN_CD As Integer = 4
    '単価列番号
    Private Const C_COL_TANKA As Integer = 11
    'V12.08　伝マクロ起動用
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    ''' <summary>
    ''' This macro name string must match the macro in the workbook exactly. The file name constant
    ''' above starts with a backslash, so it can be appended straight to a folder path that has no
    ''' trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '< モード切替 >------------------------------------------------------------------------------------

    Private m_mode As MyMode

    ' データセット
    Private m_ds As DataSet
    '許可区分を宣言
    Private m_nKyokaKbn_Ken As Integer
    ''' <summary>
    ''' As Integer fields, both permission values read 0 until code assigns them.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer
    '終了時処理の画面起動用変数を宣言
    Private m_exePath_Ken As String
    ''' <summary>
    ''' These String fields start as Nothing rather than an empty string, so any code that reads
    ''' them before assignment must handle Nothing.
    ''' </summary>
    Private m_exePath_Jyu As String

    '抽出条件出力用
    ''' <summary>
    ''' As a class field this count starts at 0 and keeps its value from one output to the next
    ''' unless it is reset.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    '2014/09/05　マニフェスト対応　変数追加　----------------
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Unlike the C_DSN_ constants, which are fixed at 9, 1, 19 and 37, these layout fields are
    ''' mutable instance state. They start at 0, or Nothing for the sheet name, and hold only what
    ''' is assigned at run time.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String
    '----------------------------------------------------------

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is skipped when disposing is False or when
        ' no designer components were created. Managed components are therefore only touched on an
        ' explicit dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call sits outside the If, so base form cleanup runs on every path, whether or not
        ' the components container existed.
        MyBase.Dispose(disposing)
    End Sub

End Class
