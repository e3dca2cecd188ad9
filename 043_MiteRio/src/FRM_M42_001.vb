' Declares the designer-managed half of a form that derives from FRM_COM01_001, holding the
' style-sheet name constants, the state for editing cells in the list, and the control fields the
' form works through. The cell-editing state (m_curRow, m_curCol and m_curEditor) and the
' column-index integers are plain values with no binding to the grid in this declaration, so the
' code that sets and reads them must keep them consistent with the sheet's real layout. Each
' control is declared WithEvents, so handlers with Handles clauses in the class attach to these
' exact fields, and renaming or retyping a field breaks those handlers.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>Styleシート　チェックボックススタイル　[styDelChk]</summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"

    ''' <summary>Styleシート　テキスト　[styText]</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>Styleシート　テキスト右寄せ　[styTextRight]</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    ''' <summary>Styleシート　日付用[styYmd]</summary>
    Private Const C_STYLENAME_YMD As String = "styYmd"

    ''' <summary>Styleシート　整数用[styNum]</summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region

#Region "メンバ変数"
    ''' <summary>マスタデータを格納する変数</summary>
    Private m_sirskData As List(Of CLS_M42_Sirsk.gtypSirsk)

#Region "セル編集用（一覧）"

    ''' <summary>
    ''' Holds the current enmTaisyo value, kept alongside m_curRow, m_curCol and m_curEditor as part
    ''' of the state for the cell being edited in the list.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo

    ''' <summary> 現在アクティブな行インデックス番号を保持する</summary>
    Private m_curRow As Integer

    ''' <summary> 現在アクティブな列インデックス番号を保持する</summary>
    Private m_curCol As Integer

    ''' <summary>
    ''' Because it is typed as Control, it can hold any of the editor controls declared below,
    ''' whichever their concrete type, and it keeps only a reference to that control.
    ''' </summary>
    Private m_curEditor As Control

    ''' <summary>チェック表示列：データバインド未使用</summary>
    Private m_chgCol As Integer

    ''' <summary>削除列：</summary>
    Private m_delCol As Integer

    ''' <summary>中費マスタコード[JIGYOU]：</summary>
    Private m_cdCol As Integer

    ''' <summary>中費マスタ名称[JIGYOU]：</summary>
    Private m_nmCol As Integer

    ''' <summary>中費マスタ略称[JIGYOU]：</summary>
    Private m_rmCol As Integer

    ''' <summary>中費マスタ略称カナ[JIGYOU]：</summary>
    Private m_trkCol As Integer
#End Region

    ''' <summary>他テーブルに登録(変更)するモード管理フラグ</summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Starts as Nothing until assigned, so calling an instance member such as Trim on it before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Private m_DefaultSirskBnrCd As String

    ''' <summary>ヘッダー行対象　VALUE1：</summary>
    Private m_targetHjo As hjoCheck

#End Region

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A GrapeCity GcIme component, declared WithEvents so that its IME events can be handled in
    ''' this class.
    ''' </summary>
    Private WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    ''' <summary>
    ''' This FarPoint Spread SheetView is Public while the other controls are Friend or Private, so
    ''' it is also visible outside the assembly.
    ''' </summary>
    Public WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMail As Button
    ''' <summary>
    ''' A BackgroundWorker's DoWork handler runs off the UI thread, so it must not touch these
    ''' controls directly, and its results come back through ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents Label26 As Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents txtSirskBnrCd As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm As System.Windows.Forms.Label
    Friend WithEvents cboSirskSyubetu As Ctl_GcColorCombo
    Friend WithEvents txtSirskKbn5 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn4 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn3 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSihskCd As Ctl_GcCdBox
    Friend WithEvents lblSihskRm As Label
    Friend WithEvents lblShaSim As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblSirskKbn5 As Label
    Friend WithEvents lblSirskKbn4 As Label
    Friend WithEvents lblSirskKbn3 As Label
    Friend WithEvents lblSirskKbn2 As Label
    Friend WithEvents lblSirskKbn1 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label42 As Label
    ''' <summary>
    ''' These numeric, date and combo controls are typed alongside txtItiranKm as list editors, and
    ''' any one of them can be the control held in m_curEditor.
    ''' </summary>
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents lblCnter As Label
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtTegataSite As Ctl_GcColorNum
    Friend WithEvents lblYayoiHjo As Label
    Friend WithEvents txtYayoiHjo As Ctl_GcColorText
    Friend WithEvents Label73 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents txtFbSitenCd As Ctl_GcColorText
    Friend WithEvents txtFbBankkn As Ctl_GcColorText
    Friend WithEvents txtFbBankNm As Ctl_GcColorText
    Friend WithEvents txtFbBankCd As Ctl_GcColorText
    Friend WithEvents Label37 As Label
    Friend WithEvents lblFbFuriHouFl As Label
    Friend WithEvents lblFbKozaSyu As Label
    Friend WithEvents lblFbSitenKn As Label
    Friend WithEvents lblFbBankkn As Label
    Friend WithEvents chkFbFl As Ctl_ColorCheck
    Friend WithEvents lblFbTesuryoFl As Label
    Friend WithEvents lblFbKozaKn As Label
    Friend WithEvents lblFbKozaNo As Label
    Friend WithEvents lblFbSitenNm As Label
    Friend WithEvents lblFbSitenCd As Label
    Friend WithEvents lblFbBankNm As Label
    Friend WithEvents lblFbBankCd As Label
    Friend WithEvents lblFbfl As Label
    ''' <summary>
    ''' With Friend access, every control declared here can be reached from any code in the same
    ''' assembly, not only from this form.
    ''' </summary>
    Friend WithEvents Label15 As Label

End Class
