' Declares the designer-side fields of a form derived from FRM_COM01_001: spreadsheet style names,
' fields tracking the current target, row, column and editor control, grid column indexes, and the
' form's controls. Because the fields are WithEvents, methods in this partial class that use
' Handles clauses receive the controls' events.
Option Explicit On
Option Strict On

Imports FarPoint.Win    '20200228 1行追加
Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>スタイル：取消チェックボックス</summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"

    ''' <summary>スタイル：文字</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>スタイル：文字右詰め</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    ''' <summary>スタイル：数字</summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>請求特記
    ''' </summary>
    Private m_tokskData As List(Of CLS_M32_Toksk.gtypToksk)

    ''' <summary>
    ''' This field has no initializer, so it reads zero until something assigns it.
    ''' </summary>
    Private m_grpSyosaiHeight As Integer
#End Region

#Region "変数"
    ''' <summary>現在の対象</summary>
    Private m_curTaisyo As enmTaisyo

    ''' <summary>現在行</summary>
    Private m_curRow As Integer

    ''' <summary>現在桁</summary>
    Private m_curCol As Integer

    ''' <summary>
    ''' Typed as the general Control base class, so this one field can refer to any of the text,
    ''' numeric, date or combo editors below. Under Option Strict On, code must cast it before using
    ''' type-specific members.
    ''' </summary>
    Private m_curEditor As System.Windows.Forms.Control

    ''' <summary>項目追加/変更区分</summary>
    Private m_chgCol As Integer

    ''' <summary>削除チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private m_delCol As Integer
    ''' <summary>コード</summary>
    Private m_cdCol As Integer
    ''' <summary>漢字名</summary>
    Private m_nmCol As Integer
    ''' <summary>略称</summary>
    Private m_rmCol As Integer
    ''' <summary>特記区分</summary>
    Private m_trkCol As Integer
    Private m_mode As MyMode

    Private m_targetHjo As hjoCheck
#End Region

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' BackgroundWorker runs its DoWork handler on a thread-pool thread, so that handler must not
    ''' touch controls directly. Its ProgressChanged and RunWorkerCompleted handlers run on the UI
    ''' thread that started it, and calling RunWorkerAsync while it is busy throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents txtTokskBnrCd As Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents cboTokskSyubetu As Ctl_GcColorCombo
    ''' <summary>
    ''' These five text boxes are declared from 5 down to 1 and pair by suffix with lblTokskKbn1 to
    ''' lblTokskKbn5 below.
    ''' </summary>
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSeqskCd As Ctl_GcCdBox
    Friend WithEvents lblSeqskRm As System.Windows.Forms.Label
    Friend WithEvents lblSeiqSim As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn5 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn4 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn1 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' These editors, like txtItiranKm, belong to the Ctl_GcColor family and differ by the kind of
    ''' value they hold: number, date and list choice.
    ''' </summary>
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    ''' <summary>
    ''' The order of these declarations has no effect on tab order or placement, which come from
    ''' each control's property settings.
    ''' </summary>
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboTkaSyurui As Ctl_GcColorCombo
    Friend WithEvents Label34 As System.Windows.Forms.Label
End Class
