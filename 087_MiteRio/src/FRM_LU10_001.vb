' Holds the designer half of a partial form class that inherits FRM_COM01_001. It releases
' designer components on disposal and declares three event-bound controls. It also defines
' constant strings and a minimum spread column width, plus form-level fields for the screen mode
' and shared object instances.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.ComponentModel
Imports MiteRio.CLS_COM00_Const
Imports MiteRio.CLS_COM03_EigyouKinou
Imports MiteRio.CLS_COM03_Seikyu
Imports MiteRio.CLS_COM03_Uri
Imports MiteRio.CLS_M23_Kaisyu
Imports MiteRio.CLS_COM04_Seikyu
Imports MiteRio.CLS_D11_Uri
Imports VBReport.Viewer
Imports MiteRio.FRM_COM09_001
Imports MiteRio.Util_CLS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU10_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True. The base Dispose runs in
        ' either case, so the inherited form cleanup still happens.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach directly to these controls' events.
    ''' </summary>
    Friend WithEvents chkKaisyuOnly As Ctl_ColorCheck
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents chkAraikae As Ctl_ColorCheck


#Region "定数"

    ''' <summary>
    ''' 画面名称
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "請求締切処理"

    Private Const C_IKKATUZEI_TEKI_NM As String = "消費税請求時自動計算"

    ''' <summary>
    ''' 適用する品目名（消費税）
    ''' </summary>
    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"


    ''' <summary>
    ''' スプレッドの列の最小幅
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

#End Region

#Region " 画面モード関連 "

    ''' <summary> 画面のモード </summary>
    Private m_Mode As MyMode

#End Region

#Region " 画面内共有変数 "

    ''' <summary>
    ''' These fields start as Nothing, so any method using them needs them assigned first.
    ''' </summary>
    Private m_clsUri As CLS_D11_Uri
    Private m_clsKaisyu As CLS_M23_Kaisyu


    ''' <summary>
    ''' Like the fields above, this is Nothing until it is assigned.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001


#End Region

End Class
