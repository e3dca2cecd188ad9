' Designer-side part of a Windows Forms form class: it releases the designer component container
' on disposal and declares the title text, grid column widths, a text cell style name and
' per-instance fields for the startup mode, initial SQL, initial heights and a DataTable used by
' the rest of the class.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True) and only
        ' when the container was created; the finalizer path skips them.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released either way.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数定義"

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"           'タイトルバーに表示される内容
    Private Const C_MODULE_NAME As String = "FRM_FK02_001"          'モジュール名
    Private Const C_STYLENAME_TEXT As String = "styText"                  'セルのスタイル(文字列)
    ''' <summary>
    ''' The grid column widths below are fixed constants, one per kind of column.
    ''' </summary>
    Private Const C_CD14_WIDTH As Integer = 110                           '品番の列幅
    Private Const C_CD4_WIDTH As Integer = 80                             'コードの表示列幅
    Private Const C_NM_WIDTH As Integer = 220                             '名称の表示列幅
    Private Const C_RM_WIDTH As Integer = 150                             '記号の表示列幅
    Private Const C_OTHER_WIDTH As Integer = 70                           '汎用の表示列幅

#End Region

#Region "変数宣言"
    Private m_TopWiidCard As String                                       '自動入力による頭出し条件を保持
    Private m_Aimai As enmAimai                                           '自動入力省略範囲を保持

    Private m_iniFK02Mode As FK02.FK02Mode                                   '画面起動モードを保持
    Private m_iniSql As String                                            '初期画面で指定されたSQL
    Private m_formHight As Integer                                        '画面初期サイズを取得
    Private m_syosaiHight As Integer                                        '画面初期サイズを取得

    Private m_dtHinMulti As DataTable
#End Region

End Class
