' Holds part of a form class derived from FRM_COM01_001: its disposal override, four style-name
' constants, and fields for a record list, the current row, column and editor control, per-column
' index positions, a mode and an FK02 record.
Option Explicit On

Imports System.ComponentModel
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.InputMap
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports MiteRio.CLS_M33_Genba

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GenbaRegistrationForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True and the container exists, so on the
        ' finalizer path (disposing False) managed components are left untouched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class disposal runs last and on every path, after this form's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数"
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "変数"
    '現場データリスト
    Dim m_genbaData As List(Of CLS_M33_Genba.gtypGenba)
    '詳細枠の高さ
    Dim m_grpSyosaiHeight As Integer
    Dim m_curTaisyo As enmTaisyo
    '現在選択中のセル情報
    Dim m_curRow As Integer
    Dim m_curCol As Integer
    '現在のエディタ状態
    Dim m_curEditor As System.Windows.Forms.Control
    'スプレッドのドラッグチェック用のマウスダウンフラグ

    Dim m_chgCol As Integer
    Dim m_delCol As Integer
    Dim m_cdCol As Integer
    Dim m_nmCol As Integer
    Dim m_rmCol As Integer
    Dim m_trkCol As Integer

    Dim m_mode As MyMode
    Dim m_toksk As FK02.gtypToksk_Rec

#End Region

End Class
