' Declares the designer-generated controls, constants and fields for an invoice printing form
' derived from FRM_COM01_001. The form is built around an FpSpread grid with select-all and
' clear-all buttons, date, office, billing-code-range and issue-status filters, print and preview
' check boxes, a CellReport component and a folder browser. The constants hold grid style names,
' worksheet names and page layout row counts. The private fields carry the form mode, the current
' document name, the selected billing row and the invoice information shared between this form's
' methods.
Imports System.ComponentModel
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning Dispose was called from
        ' code rather than from a finalizer, and only if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, so its own cleanup runs after this form's container has
        ' been released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' This is the sheet view of spdBody, so grid rows and cells are reached through it.
    ''' </summary>
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents chkOnlyPreSimeToksk As Ctl_ColorCheck
    Friend WithEvents lblBillHakkoDate As System.Windows.Forms.Label
    Friend WithEvents lblSimeDate As System.Windows.Forms.Label
    Friend WithEvents txtHakkoYmd As Ctl_GcColorDate
    Friend WithEvents txtSimeDate As Ctl_GcColorDate
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRmTo As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Friend WithEvents BillingCodeToBox As Ctl_GcCdBox
    Friend WithEvents BillingCodeFromBox As Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents OfficeCombo As Ctl_GcColorCombo
    Friend WithEvents chkSortKana As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Sei As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Hikae As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck

#Region "定数"
    '**スタイル名定数
    Private Const C_STYLENAME_TEXT As String = "styText"             'テキスト型
    ''' <summary>
    ''' These names label cell styles for the grid, so each style is looked up by its string name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"   '数値型
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter" '中央寄せの文字型
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter" '数値型

    '**Excelテンプレート関連***************************************************
    Private Const C_XLS_SHEET_NM_SEI As String = "請求書"
    Private Const C_XLS_SHEET_NM_UTI As String = "請求内訳書"
    Private Const C_XLS_SHEET_NM_HIKAE As String = "請求書_控"
    Private Const C_XLS_SHEET_NM_HIKAE_UTI As String = "請求内訳書_控"

    ''' <summary>
    ''' These two sheets cover the summary invoice and its _控 copy.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_GOKEI_SEI As String = "合計請求書"
    Private Const C_XLS_SHEET_NM_GOKEI_HIKAE As String = "合計請求書_控"

    ''' <summary>
    ''' On an invoice page, 26 of the 47 rows are detail rows, which leaves 21 rows for everything
    ''' else on the page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 47         '請求書ページ行数（1ページの行数）
    Private Const C_DSN_MEISAI_CNT As Integer = 26      '請求書明細行数

    ''' <summary>
    ''' On a breakdown page, 33 of the 43 rows are detail rows, starting at row 11.
    ''' </summary>
    Private Const C_DSN_PAGEROW_UTI As Integer = 43        '請求内訳書ページ行数（1ページの行数）
    Private Const C_DSN_MEISAI_CNT_UTI As Integer = 33     '請求内訳書明細行数
    Private Const C_DSN_START_ROW_UTI As Integer = 11      '請求内訳書開始行

    ''' <summary>
    ''' On a summary invoice page, 19 of the 63 rows are detail rows.
    ''' </summary>
    Private Const C_DSN_PAGEROW_GOKEI_SEIQ As Integer = 63        '合計請求書親行数（1ページの行数）
    Private Const C_DSN_MEISAI_CNT_GOKEI_SEQ As Integer = 19      '合計請求書明細行数

    ''' <summary>
    ''' The issue row count is 1 for a normal invoice and 2 for a summary invoice.
    ''' </summary>
    Private Const C_GYOSU As Integer = 1                   '(発行行数用_請求書 1行)
    Private Const C_GYOSU_GOKEI_SEQ As Integer = 2         '(発行行数用_合計請求書 2行)

    ''' <summary>
    ''' This is the name of the temporary folder that holds files before a web billing upload.
    ''' </summary>
    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp" 'web請求業務連携のファイルアップロード用の一時フォルダ名

#End Region

#Region "変数"
    Private m_mode As MyMode

    Private m_nowDocNm As String

    ''' <summary>
    ''' At class level, Dim declares a private field, just like the Private fields around it.
    ''' </summary>
    Dim m_design_meisaiCnt As Integer

    '確定表示用
    Private _seqskRow As DataRow

    '選択している請求データの情報を保持する
    Private m_SeiqNow As typSeiqInfo

    ' Excelテンプレートファイル名
    Public m_ExcelTemplateNm As String

    ' WRアップロード時の印刷対象のデータセットを保存

#End Region

End Class
