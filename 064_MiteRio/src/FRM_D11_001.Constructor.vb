' Partial class of a form that sets itself up in its constructor and holds the state its other
' members share. The constructor builds the controls, then fills combo boxes, spreadsheet styles
' and spreadsheet settings, stopping at the first step that returns nonzero. It then reads the
' user's permissions and creates the data-access objects. Any exception is turned into a message
' naming the form, which is shown as a warning while DialogResult is set to Abort.
Option Explicit On
Option Strict On
Imports VBReport.Viewer
Imports VBReport.Viewer.ReportViewer
Imports VBReport.Common
Imports VBReport.Shared
Imports VBReport.Document
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    Private m_saveSpdWidth As Boolean = True    'In:入力値,Out:チェック用
    Private m_curRow As Integer = -1            '最後に表示/入力があった行[1～]
    Private m_curCol As Integer = -1            '最後に表示/入力があった列[1～]，-1:行ヘッダーを含まない列
    Private m_SpdMouseDownFlg As Boolean = False    'スプレッド操作中フラグ
    Private m_bGenkaOnlyEdit As Boolean = False     '原価のみ編集中
    Private m_bCopyAddExMode As Boolean = False 'コピー登録モード

    Private m_bAutoDenpyoBox As Boolean = False
    Private m_Yobidasimoto_Handle As Integer = 0
    Private m_grpHdHeight As Integer = 0

    Private m_SpdHideFldLst As New List(Of typSpdHideFld)


    'DB格納用変数

    '消費税計算情報
    Private m_TaxLineOldData As List(Of CLS_D11_Uri.gtypUriBd) = New List(Of CLS_D11_Uri.gtypUriBd)

    Private m_sHinSyuCd_Zei As String = ""          '消費税関係汎用的コード
    Private m_sKnskInitJigyouCd As String = ""
    Private m_sKaisyuCd As String = ""

    '売上伝票一括登録
    Private m_blnIkkatuDenpyo As Boolean = False
    Private m_DeleteUriDenLst As List(Of CLS_D11_Uri.gtypUriHd) = New List(Of CLS_D11_Uri.gtypUriHd)     '取消データ格納『売上削除』(削除区分1)

    ''' <summary>
    ''' Exposes the form's events to outside code, with this form as the sender, because VB allows
    ''' RaiseEvent only inside the declaring class.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()
        '画面の初期化

        ' この呼び出しは省略できません。
        InitializeComponent()

        ' Collects the error text; the Finally block treats an empty string as success.
        Dim sGMN As String = ""

        ' A Return inside this Try still runs Finally, so an early exit is reported only if a
        ' setup call has filled sGMN.
        Try
            '画面タイトル
            Me.Text = lblFrmTitle.Text

            '説明文のクリア
            lblSetumei.Text = ""

            'テキストボックスコントロールの入力モードをセット
            SetNrmCtlProperty()

            'コンボボックスセット
            If SetStaticCombo(sGMN) <> 0 Then Return

            'スプレッドシートのセットアップ（セルタイプ，名前付けスタイル等はデザイナーでは設定変更が反映されない）
            '   注意：CellTypeの情報が消されるので名前付けスタイル作成の後にCellType設定をすること
            If SpdMakeNamedStyle(sGMN) <> 0 Then Return

            If SetSpdInfo(sGMN) <> 0 Then Return

            '権限
            With m_Kengen
                ' The four permission flags are read into m_Kengen before the data objects are
                ' created.
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With


            'DB格納用変数
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)

            titleMenu.Location = New Point(680, 6)   'リソースであらかじめ一番左におき，サイズを大きくおく．それから始めに実行する．
            titleMenu.Visible = True  'タイトルメニューを表示
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this constructor, so the message names this class
            ' and its constructor rather than the method that threw.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sGMN = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If sGMN <> "" Then
                MessageBox.Show(sGMN, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort leaves a visible mark that construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

End Class
