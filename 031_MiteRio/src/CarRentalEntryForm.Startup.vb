' Prepares and starts the car rental slip entry form. The constructor sets the Excel template
' name, the title, the control event setup, the three print-option checkboxes, the permission
' flags and the two data access objects. The Load handler then registers the active screen, the
' shortcuts, the tax master, the start-up date, the numbering method, the saved print options and
' the window geometry. Last, it picks the opening mode, either from a four-part start-up parameter
' or from the permissions. Both stages gather any error into one message shown at the end, and a
' failed load switches the form to the init-error mode.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.ComboList
Imports VBReport8.Document
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナで生成されたコード "

#End Region

#Region " 定数・列挙体 "

#End Region

#Region " 型宣言 "

    ' 変更モードの遷移パターン-------------------------------------

    'ユーザー権限情報 (PGIDによる)
    'ユーザー権限情報 (ユーザーIDによる)
    '自動伝票ボックスON/OFF(True = ON, False = OFF)
    Private m_bAutoDenpyoBox As Boolean = False
    '取得結果
    '呼出し元コントロールハンドル
    Private m_Yobidasimoto_Handle As Integer = 0                   '<--- 2005.08.16 追加　即時修正対応  INSERT
    '品名マスタ参照
    '単品マスタ参照
    '車両マスタhit
    '得意先マスタhit
    '課税区分マスタhit
    ' チェック処理で使用する採番情報
    '請求日計算に必要な各種日付情報
    ' 基準管理会社設定状況((1)入力事業所 (2)集中管理する事業所)
    Private m_sKnskInitJigyouCd As String = ""
    '印刷ON/OFF
    Private m_chkInsatuOn(2) As Ctl_ColorCheck
    'Excriptからtemplate名を渡すため
#End Region

#Region "イベント"

    '算処理完了イベントを追加 2018/08/03
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

    ''' <summary>
    ''' Subscribers receive this form as the sender, so they can read its state after the background
    ''' update.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

#End Region

#Region "個別プロパティ"
    ''' <summary>
    ''' Exceptions are not rethrown. They become a message that the Finally block shows, and
    ''' DialogResult is set to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim msg As String = ""
        Try
            'EXCEL帳票出力に必要な情報（要クラス化）
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"
            Me.Text = lblFrmTitle.Text                                          'タイトル
            lblSetumei.Text = ""                                                '説明
            Call SetNrmCtlProperty()                                            '通常コントロールに対するイベント設定
            '' 印刷ON/OFFチェックボックスを配列に格納
            m_chkInsatuOn(0) = chkKasiwatasisyou
            ' The array order must match m_iniKeyInsatuOn, because Load pairs index i of both
            ' arrays when it restores the checkbox states from the ini file.
            m_chkInsatuOn(1) = chkRyosyu
            m_chkInsatuOn(2) = chkKasiwatasibo

            '運用条件読込み
            Call ReadUnyo_Kyoyu()

            '権限付与
            With m_Kengen
                ' All four flags come from the same permission lookup, and Load uses them in a
                ' fixed order of priority to choose the opening mode.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With
            '車両マスタhit
            carSlipClass = New CarRentalRepository(FK01.gcnnMain)
            '得意先マスタhit
            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message adds the
            ' declaring type and the method name to the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' An empty msg means every step succeeded, so nothing is shown and DialogResult keeps
            ' its default.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

#Region "処理"

    '*************************************************************************************
    '処理名　: フォーム Load時（起動時）
    '特記事項: 
    '*************************************************************************************
    Private Sub FRM_D17_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every Exit Sub or Exit Try inside the Try block still runs Finally. That block switches
        ' to InitErr unless bShowFlg was set, and it shows sMsg if a called routine filled it.
        Dim nRet As Integer
        Dim sMsg As String = ""
        Dim sData As String = ""
        Dim bShowFlg As Boolean = False

        Try
            Dim sInsatu As String

            'アクティブ画面PGを更新（自PGID、自画面ハンドル）
            nRet = FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg)
            If nRet < 0 Then
                Exit Sub
            End If

            '画面のコントロールにショートカットキーを登録
            nRet = SetShortcutsAll(sMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            '課税区分マスタの取得
            nRet = FK14_SetKazeiInfo(m_KazeiAll, sMsg)
            If nRet <> 0 Then
                ' Only return code 15 is replaced with a fixed message. Other nonzero codes keep
                ' whatever text the call put in sMsg.
                If nRet = 15 Then
                    sMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            ' 作業年月日情報初期化
            With m_KjnDate
                .Initialize()
                ' The server time, not the local clock, becomes the start-up date, which the
                ' numbering lookup below receives as its base date.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
            End With

            ' 権限情報初期化
            m_GamenKyoka.Initialize()

            ' 本システム起動時の事業所情報を取得
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The start-up office code is set only in the login-office configuration. In every
                ' other case it stays an empty string.
                m_sKnskInitJigyouCd = gstrInpJigyou         '入力事業所
            End If

            '採番方法を取得
            With m_Saiban
                nRet = FK01_GetSaiban(False, "K", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, sMsg, 0, 0)
            End With
            If nRet <> 0 Then
                Exit Sub
            End If

            'MyPGIniファイルより印刷オプション設定値を取得
            sInsatu = ""
            ' Each of the three checkboxes is unchecked only when its stored value trims to "0";
            ' any other value checks it.
            For i As Integer = 0 To 2
                Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), sInsatu)
                If sInsatu.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next
            ' 請求日にシステム日付を入れるかどうかの設定値を取得
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "InziRyosyuYmd", sInsatu)
            If sInsatu.Trim = "0" Then
                chkInziRyosyuYmd.Checked = False
            Else
                chkInziRyosyuYmd.Checked = True
            End If

            'MyPGIniファイルよりそのままのサイズでの起動指定があるかどうか取得
            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sData)
            ' The stored value is cast straight to FormWindowState. For example, "2" maximizes the
            ' form, "1" (Minimized) leaves the designer state unchanged, and "0" or any other
            ' number falls to Case Else, which restores the saved position and size.
            If nRet = 0 Then
                If IsNumeric(sData) Then
                    Select Case CInt(sData)
                        Case FormWindowState.Minimized
                            'なにもしてないってことですね
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            'MyPGIniファイルより、画面位置、サイズを取得
                            '幅と高さの変更がある場合、、、のコードは不要だと思われます
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sData)
                            ' Each of the four values is applied on its own, only when it was read
                            ' successfully and is numeric. A missing value leaves that dimension
                            ' as designed.
                            If nRet = 0 Then
                                If IsNumeric(sData) Then
                                    Me.Left = CInt(sData)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sData)
                            If nRet = 0 Then
                                If IsNumeric(sData) Then
                                    Me.Top = CInt(sData)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sData)
                            If nRet = 0 Then
                                If IsNumeric(sData) Then
                                    Me.Width = CInt(sData)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sData)
                            If nRet = 0 Then
                                If IsNumeric(sData) Then
                                    Me.Height = CInt(sData)
                                End If
                            End If
                    End Select
                End If
            End If

            '起動する各画面のモード決定
            ' 品名マスタ参照画面を起動させるかどうか決定するための権限を取得
            nRet = FK01.FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sMsg)
            ' The permission levels for the product master and item master screens are stored for
            ' later use. A failed lookup aborts start-up into InitErr.
            If nRet <> 0 Then
                Exit Sub
            End If

            ' 単品マスタ参照画面を起動させるかどうか決定するための権限を取得
            nRet = FK01.FK01_GetKengen(C_TANPIN_PGID, gstrInpMan, m_nKyokaKbn_Tanpin, sMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            With m_Target
                '対象の初期化
                .Initialize()

            End With

            '----------------------------------コメント追加 2011.08.29
            '請求一覧表からの呼出しか否か判断する
            '   a.通常呼出しの場合    ... 空欄
            '   b.請求一覧表からの呼出し … NNNNNN
            '     gstrAddParam(0)     ... 事業所
            '     gstrAddParam(1)     ... ハンドル
            '     gstrAddParam(2)     ... 即時修正種別
            '     gstrAddParam(3)     ... 貸渡事由

            txtDataNo.Text = ""
            ' The immediate-correction path needs exactly four parameters: a numeric caller
            ' handle, the literal correction keyword, and a numeric slip number. It also needs
            ' edit or view permission. Otherwise start-up falls through to the ordinary permission
            ' checks.
            If gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) AndAlso gstrAddParam(2) = "即時修正" AndAlso IsNumeric(gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))              '呼出し元ハンドル
                txtDataNo.Text = gstrAddParam(3)                         '貸渡事由
                txtDataNo.Modified = True
                '修正(修正モードの開始)
                m_Mode = MyMode.Edit_1

                '対象取得処理 (呼び出し側にエラーメッセージを出力させる)
                txtDataNo_Validating(sender, Nothing)

                ' The validating handler is called directly to fetch the slip. A box that is empty
                ' afterwards is treated as a slip number that does not exist.
                If txtDataNo.Text = "" Then
                    sMsg = "入力された自動車貸渡伝票Noは存在しません。"
                    Exit Sub
                End If
                LoadRecordForMode(MyMode.Edit_2)
            ElseIf m_Kengen.Add Then
                EnterAddMode()
            ElseIf (m_Kengen.Edit Or m_Kengen.Syokai) Then
                EnterEditMode(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                EnterEditMode(MyMode.Delete_1)
            Else
                sMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            ' This is set only when every step above has completed, so Finally skips the switch to
            ' the error mode.
            bShowFlg = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If bShowFlg = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If sMsg <> "" Then
                ' The form is shown first so that the message box appears over a visible form
                ' rather than before it.
                Me.Show()
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_D17_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Disabling the form shows a wait cursor and starts the progress animation, and
        ' re-enabling it reverses both. Code that disables the form during long work therefore
        ' gets the busy indicator automatically.
        If Me.Enabled Then
            '■■■■　カーソルを元に戻す　■■■■
            '■Point_6■
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            '■■■■　カーソルをビジー状態のカーソルに変更　■■■■
            '■Point_6■
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

#End Region


End Class
