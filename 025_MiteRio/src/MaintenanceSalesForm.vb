' Partial designer-side declarations for the maintenance sales form, built on the shared base form
' FRM_COM01_001. Named cell-style constants and module-level state sit here: the editor in use,
' the detail grid's info, the screen mode, the customer and product-type objects, the current
' position, bold and normal fonts, and three product-type records. A private AfterBgwKick event
' separates follow-up work from the end of background processing. Dispose releases the designer's
' component container before handing off to the base form.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001
    '---------------------------------------------------------------------------------------------------
    '   Styleの定数定義
    '---------------------------------------------------------------------------------------------------
    Private Const C_SPD_SINGLE_ONELINE As Integer = 1  '１レコード行
    ''' <summary>
    ''' Each style name is a distinct string, so no two constants refer to the same style.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    '---------------------------------------------------------------------------------------------------
    '   モジュール変数
    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This stays Nothing until an editor is assigned, so code that reads it must allow for
    ''' Nothing.
    ''' </summary>
    Private m_curEditor As Control

    Private m_SpdInfo As SpdComm2.gtypSpdInfo '明細のスプレッド情報を格納した構造体
    '行の色定義

    '----- ↓共通 -----------------------------------------------------------------------------------------
    '画面のモード
    Private m_Mode As MyMode

    ''' <summary>得意先</summary>
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>品種</summary>
    Private _productTypeData As CLS_M62_HinSyu

    ''' <summary>現在の呼び出し位置にある通し番号</summary>
    Private m_nRirekiPos As Integer

    '----- ↓固有の係数定義 -------------------------------------------------------------------------------

    ''' <summary>太字フォント</summary>
    Private m_fntBold As Font
    ''' <summary>通常フォント</summary>
    Private m_fntUnBold As Font

    ''' <summary>整備品種</summary>
    Private m_typHinsyu_Seibi As CLS_M62_HinSyu.gtypHinSyu
    ''' <summary>メッソン品種</summary>
    Private m_typHinsyu_Messon As CLS_M62_HinSyu.gtypHinSyu
    ''' <summary>前掃品種</summary>
    Private m_typHinsyu_Zenson As CLS_M62_HinSyu.gtypHinSyu

    ''' <summary>終端(非同期処理の終了をデリゲートで分離)</summary>
    Private Event AfterBgwKick As AfterBgwKickEventHandler

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization. The Nothing check covers a form whose designer never created
        ' the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is disposed last and on both paths, so the base form cleans up its own
        ' resources after this form's components are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

End Class
