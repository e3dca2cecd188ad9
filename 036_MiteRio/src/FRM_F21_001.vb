' Designer-side part of a form that creates accounting journal data from sales-management records,
' taking shared screen behaviour from FRM_COM01_001. It declares the input controls: radio panels
' for how sales and purchase entries are posted, an output-basis choice, a settlement date with a
' before/after/none choice, a save dialog, a shortcut component and a spreadsheet report
' component. Constants hold the screen name, the output file and sheet names, and texts that
' explain three posting modes. Fields keep the current mode, the output folder and the Excel
' template name.
Imports LornefenBaseLib
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports Microsoft.Win32
Imports VBReport
Imports Microsoft.VisualBasic.Devices
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_F21_001

    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True) and only if
        ' the container was created; a finalizer call skips them.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after this form's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents radShaTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents btnSirTekiyou As Button
    Friend WithEvents chkSirFukugou As Ctl_ColorCheck
    ''' <summary>
    ''' Each panel holds one radio group, so a choice made in one group stays apart from the choices
    ''' in the other panels.
    ''' </summary>
    Friend WithEvents pnlSirTenkiKbn As Panel
    Friend WithEvents radSirTenkiKbn_None As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_Gokei As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_ToriskGrp As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_DayGrp As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents pnlSyutuKjn As Panel
    Friend WithEvents radSyutuKjn_Den As Ctl_ColorRadio
    Friend WithEvents radSyutuKjn_Sime As Ctl_ColorRadio
    Friend WithEvents lblSyutuKjn_Title As Label
    Friend WithEvents lblKessan As Label
    Friend WithEvents lblKessanYmd As Label
    Friend WithEvents txtKessanYmd As Ctl_GcColorDate
    Friend WithEvents pnlKessan As Panel
    Friend WithEvents radAfKessan As Ctl_ColorRadio
    Friend WithEvents radNasi As Ctl_ColorRadio
    Friend WithEvents radBfKessan As Ctl_ColorRadio

#Region "定数"
    Private Const C_GAMEN_NAME As String = "弥生仕訳作成"

    Private Const C_SIWAKETXT_FILETITLE As String = "弥生仕訳データ_手動取込用"
    Private Const C_NOTICE_MAKE_XLS As String = "仕訳作成リスト出力"
    Private Const C_LIST_FORMAT_SHEETNAME As String = "弥生仕訳作成リスト"

    '未転記分-赤黒
    Private Const C_GAIYOU_MITENKI_AKA As String =
        "【未転記分-赤黒仕訳】" & vbCrLf &
        "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & vbCrLf &
        "　一度「転記済」となったデータを販売管理で修正/削除した場合、次回の" & vbCrLf &
        "　未転記分での仕訳作成時に赤黒仕訳され、前回転記分を打ち消すことが" & vbCrLf &
        "　できます。"

    ''' <summary>
    ''' Unlike the red/black mode above, this mode never re-journals data already marked as
    ''' transferred, so later edits must also be made by hand in accounting.
    ''' </summary>
    Private Const C_GAIYOU_MITENKI_KURO As String =
        "【未転記分-黒仕訳】" & vbCrLf &
        "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & vbCrLf &
        "　一度「転記済」となったデータは販売管理で修正しても再仕訳作成はされません。" & vbCrLf &
        "　したがって、販売管理で伝票を修正/削除した場合は、同時に会計も修正/削除" & vbCrLf &
        "　してください。"
    ''' <summary>
    ''' Re-creating journals from already transferred data posts them twice if they were imported
    ''' before, so the old slips must be deleted in accounting first.
    ''' </summary>
    Private Const C_GAIYOU_TENKIZUMI_KURO As String =
        "【転記済分-黒仕訳】" & vbCrLf &
        "　「転記済」の中から再度仕訳作成します。" & vbCrLf &
        "　会計に取込済みの場合はだぶって計上されます。" & vbCrLf &
        "　会計システムで伝票削除してから取込処理をしてください。"

#End Region

#Region "変数"
    Private m_Mode As MyMode

    '作成される弥生仕訳デ-タのフォルダ名
    Private m_sSiwakeTxt_Dir As String

    '作成仕訳データリストExcel(テンプレート)
    Private m_ExcelTemplateNm As String
    ''' <summary>
    ''' Holds the step information for the Excel list output.
    ''' </summary>
    Private m_Step_MakeXls As typStepInfo
#End Region

End Class
