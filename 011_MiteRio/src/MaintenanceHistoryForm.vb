' Declares the designer-managed part of a form built on FRM_COM01_001. It holds the form's
' controls, constants naming Spread cell styles and the number of sheet rows per record, a few
' private state fields, a private event and the disposal override. Every control field is Friend
' WithEvents, so any method of the class can bind to its events with a Handles clause, and those
' bindings follow the field when a new instance is assigned to it. Disposal releases the
' designer's component container first and then hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MaintenanceHistoryForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Ani_ProgressRev is used here as a control type. Because the field is WithEvents, Handles
    ''' clauses on it stay attached to whatever instance the field currently holds.
    ''' </summary>
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents lblSirsk_Title As System.Windows.Forms.Label
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents headerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents businessNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bodyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents historyPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The four Move buttons are plain WithEvents Button fields. Assigning a different Button to
    ''' one of them moves any Handles-bound Click handlers to that new instance.
    ''' </summary>
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiPos As System.Windows.Forms.Label
    Friend WithEvents inputPersonNameLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiCnt As System.Windows.Forms.Label
    Friend WithEvents lblLogFl As System.Windows.Forms.Label
    Friend WithEvents maintenanceDateLabel As System.Windows.Forms.Label
    Friend WithEvents btnMoveLast As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents lblSoukoCd As System.Windows.Forms.Label
    Friend WithEvents slipDateLabel As System.Windows.Forms.Label
    Friend WithEvents lblTanCd As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents bodySpreadPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' FpSpread is the FarPoint grid control, and spd1_Main is a SheetView, the sheet object that
    ''' holds the cells. The C_STYLENAME_* constants are plain strings, so they only affect cells
    ''' when a style registered under the same name exists.
    ''' </summary>
    Friend WithEvents detailSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents totalAmountLabel As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    ''' <summary>
    ''' GcShortcut is a GrapeCity component that maps key combinations to actions on other controls.
    ''' As a component rather than a control, it does not sit on the form surface.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents maintenanceProgramIdLabel As System.Windows.Forms.Label
    Friend WithEvents maintenancePcNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblHenkYmd As System.Windows.Forms.Label
    Friend WithEvents lblHenkYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblKensyuYmd As System.Windows.Forms.Label
    Friend WithEvents lblKensyuYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblLeaseEndYmd As System.Windows.Forms.Label
    Friend WithEvents lblLeaseEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblKensyuSoukoCd As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblKensyuSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblKensyuNo As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

    ''' <summary>Spread表示数 (1データ毎の行数)</summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

#Region "Spread スタイル名称"
    ''' <summary>チェックボックス用のスタイル名</summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>テキスト用のスタイル名</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>テキスト用(中央置き)のスタイル名</summary>
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    ''' <summary>テキスト用(右詰め)のスタイル名</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''' <summary>日付用のスタイル名</summary>
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>金額用のスタイル名</summary>
    Private Const C_STYLENAME_KIN As String = "styKin"
    ''' <summary>整数用のスタイル名</summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>数量用のスタイル名</summary>
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>重量用のスタイル名</summary>
    Private Const C_STYLENAME_JUR As String = "styJur"
    ''' <summary>単価用のスタイル名</summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"
#End Region

#Region "変数"

    ' Spreadの入力チェックルール用クラス群
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    ' データ登録行右の行色(直前の行の色を入れる)

    Private m_Mode As MyMode

    ' 伝票№自動採番有り|無し

    ' 元伝票番号格納用

    ' 引用元のHandle

    Private m_nRirekiPos As Integer

    ''' <summary>
    ''' Font implements IDisposable and holds a GDI handle. The Dispose override below releases only
    ''' the components container and does not touch these two fields.
    ''' </summary>
    Private m_fntBold As System.Drawing.Font
    Private m_fntUnBold As System.Drawing.Font

#End Region

    ''' <summary>
    ''' A Private Event can be raised only from inside this class. Handlers must match the
    ''' AfterBgwKickEventHandler delegate, and RaiseEvent with no subscribers does nothing.
    ''' </summary>
    Private Event AfterBgwKick As AfterBgwKickEventHandler

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when Dispose is reached from a finalizer, where other managed objects
        ' must not be touched. components is Nothing when the designer created no container, so
        ' both checks guard the call.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also disposes each component that was added to it.
            components.Dispose()
        End If
        ' This call runs on both the disposing and finalizer paths, and it runs last. That order
        ' lets the base form release its own handle and child controls after this class's
        ' container is gone.
        MyBase.Dispose(disposing)
    End Sub

End Class
