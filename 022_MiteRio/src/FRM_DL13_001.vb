' Designer half of a form built on FRM_COM01_001 that releases its designer component container
' when disposed, then declares its checkboxes, spreadsheet, button, labels and input boxes,
' together with string style-name constants and fields for a mode, a record and a row, column and
' editor control. Because every control is declared WithEvents, Handles clauses elsewhere in the
' class can attach to their events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_DL13_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not during finalization, and only
        ' when one was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs in every case, whether or not the container existed.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Private WithEvents m_chkInsatuHikae As Ctl_ColorCheck
    Private WithEvents m_chkInsatuSei As Ctl_ColorCheck
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkSirskBetu As Ctl_ColorCheck
    Friend WithEvents btnReadKasi As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     定数定義
    ''' </summary>
    '''--------------------------------------------------------------------
#Region "定数定義"

    '個別スタイルセット用
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

#End Region

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     変数定義
    ''' </summary>
    '''--------------------------------------------------------------------
#Region "変数定義"

    ''' <summary>モード変数</summary>
    Private m_mode As MyMode
    Private m_usrToksk As FK02.gtypToksk_Rec

    ''' <summary>
    ''' These start as 0, 0 and Nothing until code elsewhere in the class assigns them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control

#End Region

End Class
