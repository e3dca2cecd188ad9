' Declares the controls and working state of a form derived from FRM_COM01_001 for web report
' option settings. Each setting (DB user name, DB name, server name, KeiyakuId and the option
' itself) gets a title label, a value label and an input control. The fields below hold the mode,
' the cursor position, a Com01 reference, Boolean flags and value lists that the form's methods
' share.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports MiteRio.FkHbCommon
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call. When called from a finalizer,
        ' disposing is False and managed objects are left alone. The components field stays
        ' Nothing if no designer component was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call is reached on every path, so the base form frees its own resources even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents lblWEB_REPORT_OP_DBUserNm As System.Windows.Forms.Label
    ''' <summary>
    ''' The MiteRio prefix names the same types as the unqualified Ctl_Gc declarations above,
    ''' because the class already sits in that namespace.
    ''' </summary>
    Friend WithEvents txtWEB_REPORT_OP_DBUserNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_DBUserNm As System.Windows.Forms.Label
    Friend WithEvents lblWEB_REPORT_OP_DBNm As System.Windows.Forms.Label
    Friend WithEvents txtWEB_REPORT_OP_DBNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_DBNm As System.Windows.Forms.Label
    Friend WithEvents lblWEB_REPORT_OP_ServerNm As System.Windows.Forms.Label
    Friend WithEvents txtWEB_REPORT_OP_ServerNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_ServerNm As System.Windows.Forms.Label
    Friend WithEvents lblWEB_REPORT_OP_KeiyakuId As System.Windows.Forms.Label
    Friend WithEvents txtWEB_REPORT_OP_KeiyakuId As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_KeiyakuId As System.Windows.Forms.Label
    Friend WithEvents lblWEB_REPORT_OPTION As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the other settings, the option value is picked from a combo rather than typed.
    ''' </summary>
    Friend WithEvents cboWEB_REPORT_OPTION As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblTitleWEB_REPORT_OPTION As System.Windows.Forms.Label

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    Private Const C_DB_PWD As String = "<DB_PASSWORD>"

    Private m_mode As MyMode             'モード
    Private m_curRow As Integer          '行カーソル位置
    Private m_curCol As Integer          '列カーソル位置
    Private m_curEditor As Control       '現在のコントロール

    Private m_SpdMouseDownFlg As Boolean  'スプレッドマウスダウンフラグ

    Private m_colorSelected As Color         'フォームロード時に選択した行の色を記憶

    Private cnnBugyo As Com01

    Private m_chkKaikeiSoft As Boolean
    Private m_kengenUpd As Boolean
    Private m_clsKazei As CLS_M01_Kazei
    ''' <summary>
    ''' With As New in a multi-name declaration, VB creates a separate empty List for each name, so
    ''' filling one list never changes another.
    ''' </summary>
    Private m_listZeiSansyutu, m_listKazeiUriCd, m_listHikazeiUriCd, m_listKazeiSirCd, m_listHikazeiSirCd, m_listInpTanKbn, m_listTokhinTankaKbn, m_listSirhinTankaKbn, m_listSuruSinai, m_listSyosuKeta, m_listCheck3Type, m_listFbNyukinFormat, m_listFbNyukinSearch, m_listGenkaHou, m_listHiwariTnkHasuHou, m_listHosyoSeqKbnIni, m_listHosyoTourokusaki, m_listKnskInitJigyou, m_listKnskInitSirHin, m_listKnskInitUriHin, m_listSiyouSuruSinai, m_listSyukkaUriYmd, m_listTanaHou, m_listTanaSurKbn, m_listZaikoKjn As New List(Of MstDef.gtypValList)

End Class
