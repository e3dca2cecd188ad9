' Declares the controls and fields of the 受注明細検索 form: text, code and date entry boxes, radio
' buttons, check boxes, a shortcut component and two BackgroundWorker components. Dispose releases
' the designer's component container before the base form cleans up. Constants, the held initial
' condition, a DataSet field and an imported kernel32 Sleep sit alongside.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OrderDetailSearchForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call, when disposing is True, and
        ' only if the designer created the container. A finalizer pass must not touch other
        ' managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, even when components is Nothing, so the form's own
        ' window handle and child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtTekiNm_Like As Ctl_GcColorText
    Friend WithEvents lblTekiNm_Title As System.Windows.Forms.Label
    Friend WithEvents radSyukkaFl_Any As Ctl_ColorRadio
    Friend WithEvents radSyukkaFl_All As Ctl_ColorRadio
    Friend WithEvents ShipmentUnshippedRadio As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As Ctl_ColorRadio
    ''' <summary>
    ''' Because the field is declared WithEvents, Handles clauses follow the field. If a new worker
    ''' is assigned to it, the handlers move to the new instance.
    ''' </summary>
    Friend WithEvents SearchWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DeliveryTypeCombo As Ctl_GcColorCombo
    Friend WithEvents lblHaitKbn_Title As System.Windows.Forms.Label
    Friend WithEvents txtHaitYmd_To As Ctl_GcColorDate
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtHaitYmd_Fr As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents radSortField_MntYmd As Ctl_ColorRadio
    Friend WithEvents lblGenbaRm As System.Windows.Forms.Label
    Friend WithEvents txtGenbaCd As Ctl_GcCdBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblGenbaNm_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm_Like As Ctl_GcColorText
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkTop100 As Ctl_ColorCheck
    Friend WithEvents lblSirskRm As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnJokenInit As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents txtKanriNo_Like As Ctl_GcColorText
    Friend WithEvents lblKikaku_Title As Label
    Friend WithEvents chkOnlyCar As Ctl_ColorCheck
    Friend WithEvents Panel2 As Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck

#Region "定数定義"

    '画面名
    Private Const C_GAMEN_NAME As String = "受注明細検索"

    '列幅最小値()
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5


#End Region

#Region "変数定義"
    '初期条件(個別)
    Private m_InitialCond As OrderDetailSearch.gtypFK03JyuMei2InitialCond

    ''' <summary>
    ''' This field holds no DataSet until one is assigned, so it must be checked for Nothing before
    ''' use.
    ''' </summary>
    Private _dataSet As DataSet

#End Region

#Region "Winapi宣言"
    ''' <summary>
    ''' This call blocks the calling thread for the given number of milliseconds. On the UI thread
    ''' the form stops repainting and responding until it returns.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
#End Region


End Class
