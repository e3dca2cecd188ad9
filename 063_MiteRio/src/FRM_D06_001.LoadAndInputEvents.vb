' Sets up and tears down a screen form and holds the event handlers its input controls share. The
' constructor checks this screen's permissions, builds the data-access objects on the main
' connection and prepares the static combos and the spread. The Load handler then runs a fixed
' chain of setup steps; the first failing step leaves the form in InitErr mode and shows any
' message. Its last step picks the starting mode from the launch parameters and the user's
' permissions. FormClosing can refuse to close, and otherwise writes the window bounds and column
' widths back to the INI keys that Load reads. The shared handlers turn dropdown clicks into F4
' key handling, show help text on focus, enable the update button on edits and move focus on
' Enter.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalendarControl

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' When True, FormClosing writes the current column widths of spd1 to the INI key spdWidth,
    ''' which Load reads back on the next start.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_bCopyAddExMode As Boolean = False
    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Handle of the calling window, taken from the launch parameters in Load; 0 means no caller.
    ''' FormClosing brings that window back to the front only when this is non-zero.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Full height of grpHd, used by pnlHd_Enter to reopen the group when it has been collapsed to
    ''' height 0.
    ''' </summary>
    Private m_grpHdHeight As Integer = 0
    Private m_GrpHdH As Integer = 204
    Private m_DummyTop As Integer = 168
    Private m_SeqKakuteiFl_HaitYmd As Boolean = False
    Private m_SeqKakuteiFl_StartYmd As Boolean = False
    Private m_ReadingInpLock_HaitYmd As Boolean = False
    Private m_ReadingInpLock_StartYmd As Boolean = False
    Private m_IsSkip_SimeYmdState As Boolean = False
    ''' <summary>
    ''' While either print flag is True, FormClosing cancels the close and tells the user to wait.
    ''' </summary>
    Private m_OnPrint_SyukkaList As Boolean = False
    Private m_OnPrint_NhnSeqLst As Boolean = False
    Private m_DeleteUriDenLst As New List(Of CLS_D11_Uri.gtypUriHd)
    Private m_sSyukkaTorikesiErrMsg As String = ""
    Private m_sSyukkaTorikesiWrnMsg As String = ""
    Private m_blnKakuteiFl As Boolean = False
    Private m_TaxLineOldData As New List(Of CLS_D06_Jyu.gtypJyuBd)
    ''' <summary>
    ''' Filled in Load only when the KNSK_INIT_JIGYOU setting is LoginJigyou; otherwise it stays
    ''' empty.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
    Private m_WRFileChangeFl As Boolean = False
    Private m_WRFileClearFl As Boolean = False

    ''' <summary>
    ''' Lets other code raise AfterBgwKousin with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' Lets other code raise AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        Me.InitializeComponent()

        ' Any step that sets this message makes the Finally block show it and mark the dialog as
        ' Abort. An Exit Sub inside the Try still runs Finally, so a step that fails with a
        ' message stops construction and reports it.
        Dim strErrMsg As String = ""

        Try

            'タイトル
            Me.Text = Me.lblFrmTitle.Text

            '説明を空にする
            Me.lblSetumei.Text = ""

            'Nrm系コントロールのプロパティ設定処理
            Call Me.SetNrmCtlProperty()


            '静的コンボの設定
            If Me.SetStaticCombo(strErrMsg) <> 0 Then Exit Sub

            '名前がついたスタイルの設定
            If Me.SpdMakeNamedStyle(strErrMsg) <> 0 Then Exit Sub

            'Spdのカラム情報保持
            If Me.SetSpdInfo(strErrMsg) <> 0 Then Exit Sub

            '帳票印刷する時に使用(起動時に取っておく)
            If MDL_FK30_WebReport.GetC12Program("D06", strErrMsg) <> 0 Then Exit Sub


            ' Caches this screen's permissions once. Load later uses Add, Edit, Syokai and Delete
            ' to choose the starting mode.
            With m_Kengen
                '使用画面の権限を確認
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
                .Syukka = FK01_Kengen_CanSyukka(-1)
                .SyukkaCancel = FK01_Kengen_CanSyukkaCancel(-1)
            End With

            ' All data-access objects share the same main connection, FK01.gcnnMain.
            g_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            g_clsTok = New CLS_M32_Toksk(FK01.gcnnMain)
            g_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            g_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
            g_clsSyukka = New CLS_D08_Syukka(FK01.gcnnMain)
            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)

            'メニュー設定(課税区分 切替してもここに飛んでこないです)
            titleMenu.Visible = True
            Me.SetMyTitleMenu()

        Catch ex As Exception

            ' A new StackTrace built inside the Catch has this method as frame 0. The message
            ' therefore names this method, not the deeper method that threw.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when there is a message, so a constructor that finishes
                ' normally leaves DialogResult unchanged.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the setup steps in order. Each step that fails exits the Try. The Finally block then
    ''' sees InitErr still False, switches to InitErr mode and shows strErrMsg if it is non-empty.
    ''' </summary>
    Private Sub FRM_D06_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim lngRet As Integer
        Dim strErrMsg As String = ""
        Dim strBuf As String = ""

        ' Despite its name, this flag becomes True only after every step has succeeded; False at
        ' Finally means loading stopped early.
        Dim InitErr As Boolean = False

        Try

            '画面の数 起動確認と、画面の数をカウントアップ
            lngRet = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            ' Only a negative result stops loading here; zero and positive results continue.
            If lngRet < 0 Then Exit Sub

            'ShortCutキー設定
            lngRet = SetShortcutsAll(strErrMsg)
            If lngRet <> 0 Then Exit Sub

            'スプレッドの幅を設定ファイルから取得
            lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", strBuf)
            ' The value is a comma-separated list of widths. Example: "60,120,,abc" on a 4-column
            ' sheet sets column 0 to 60 and column 1 to 120. Columns 2 and 3 keep their design
            ' widths, because IsNumeric rejects "" and "abc".
            If lngRet = 0 Then
                Dim aryStr() As String = strBuf.Split(",")
                For i As Integer = 0 To Me.spd1.ActiveSheet.ColumnCount - 1 Step 1
                    ' Entries past the column count are ignored, and columns without an entry keep
                    ' their width. The trailing comma written by FormClosing adds an empty last
                    ' element, which is skipped.
                    If i <= (aryStr.Count - 1) Then
                        If IsNumeric(aryStr(i)) Then
                            Me.spd1.ActiveSheet.Columns.Item(i).Width = CInt(aryStr(i))
                        End If
                    End If
                Next
            End If

            '課税処理情報を設定
            lngRet = FK14_SetKazeiInfo(g_Kazei, strErrMsg)
            If lngRet <> 0 Then
                ' Result 15 gets its own system-error text. Any other non-zero result keeps the
                ' message the called function set.
                If lngRet = 15 Then
                    strErrMsg = "システムエラーです。" & ControlChars.CrLf & _
                                "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            '伝区リストの作成
            lngRet = FK07_SetDenkuLst("4", m_DenkuJyuAll, Nothing, strErrMsg, 1, "", False)
            If lngRet <> 0 Then
                If lngRet = 15 Then
                    strErrMsg = "システムエラーです。" & ControlChars.CrLf & _
                                "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If

            ' Same check as the previous list, for the "5" list stored in g_DenkuUriAll.
            lngRet = FK07_SetDenkuLst("5", g_DenkuUriAll, Nothing, strErrMsg, 1, "", False)
            If lngRet <> 0 Then
                If lngRet = 15 Then
                    strErrMsg = "システムエラーです。" & ControlChars.CrLf & _
                                "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If

            'ZEI_CDの品種CDを取得
            Dim udtHinCond As FK02.gtypSearchCondHin = Nothing
            lngRet = FK02_Search_Hin(gunyZEI_CD, False, udtHinCond, FK02.FK02Siyokbn.SiyoAll)
            ' Only a result of 0 stores the HIN_SYU_CD. A positive result continues without
            ' setting g_sHinSyuCd_Zei, and a negative result stops loading.
            If lngRet = 0 Then      'ZEI_CDが存在する
                g_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD
            ElseIf lngRet < 0 Then
                Exit Sub
            End If

            'コンボセット-------------------------------------
            lngRet = FK07_SetHinsyuLst(True, m_Hinsyu, Me.cboEditor_Hinsyu, strErrMsg, False, True)
            ' Each combo-list step stops loading only on a negative result; a positive result
            ' still lets loading continue.
            If lngRet < 0 Then Exit Sub

            lngRet = FK07_SetHaiHenLst(0, m_HaitKbn, Me.cboEditor_HaitKbn, strErrMsg, True)
            If lngRet < 0 Then Exit Sub

            lngRet = FK07_SetHaiHenLst(1, m_HenkKbn, Me.cboEditor_HenkKbn, strErrMsg, True)
            If lngRet < 0 Then Exit Sub

            lngRet = FK07_SetTaniLst(m_Tani, Me.cboEditor_Tani, strErrMsg, "", True)
            If lngRet < 0 Then Exit Sub

            lngRet = FK07_SetKazeiLst(1, m_KazeiUri, Me.cboEditor_Kazei, strErrMsg, False)
            If lngRet < 0 Then Exit Sub

            'グリッドコンボに　有効／無効を設定
            Me.cboEditor_IdleKbn.Items.Clear()
            Me.cboEditor_IdleKbn.AddList("有効", FKDef.genmIdleValidKbn.Valid)
            Me.cboEditor_IdleKbn.AddList("無効", FKDef.genmIdleValidKbn.InValid)


            'ログインを行った月がいつかを作業年月の最初の日付とする
            With m_KjnDate
                .Initialize()

                ' The server time, not the local clock, is the base date, and it also becomes the
                ' default slip date.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            '前の値を初期化
            m_PreVal.Initialize()

            'ボタンの入力負荷されない状態にしてみる
            m_GamenKyoka.Initialize()

            ' With any other setting, m_sKnskInitJigyouCd stays the empty string it was declared
            ' with.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '------------------------------------------------------------
            '②伝票№を採番する
            '------------------------------------------------------------
            'データNo採番
            lngRet = FK01_GetSaiban_JyuHtu(False, "4", False, False, _
                                    m_KjnDate.StartUpSysYmd, _
                                    m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, _
                                    strErrMsg, _
                                    m_Saiban.MIN_NO, m_Saiban.MAX_NO _
                                   )
            ' Any non-zero result from number allocation stops loading.
            If lngRet <> 0 Then Exit Sub

            '売上伝票Noの採番ルールを取得
            Dim intSBNHOU As FKDef.genmSaibanHou
            Dim intDataNo As Integer = 0
            Dim intMinNo As Integer = 0
            Dim intMaxNo As Integer = 0
            lngRet = FK01_GetSaiban_Oya(False, "5", intSBNHOU, intDataNo, strErrMsg, intMinNo, intMaxNo)
            ' Only -255 stops loading here. If the numbering method is manual input, a message is
            ' set but loading goes on, and the Finally block shows strErrMsg if it is still
            ' non-empty when loading ends.
            If lngRet = -255 Then
                Exit Sub
            Else
                If intSBNHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    strErrMsg = "システムエラーです。" & ControlChars.CrLf & _
                                "（採番管理マスタで売上伝票Noの採番方法が手入力に設定されています。）"
                End If
            End If


            '各コントロールの表示設定
            lngRet = DispSetting_By_DenpyoKinou(strErrMsg)
            If lngRet <> 0 Then Exit Sub

            'C11_KOUMOKU参照によるスキップ設定
            lngRet = SkipSetting_By_C11_KOUMOKU(strErrMsg)
            If lngRet <> 0 Then Exit Sub

            ' The main spread starts with no rows before the settings and spread initialisation
            ' below run.
            Me.spd1_Main.RowCount = 0

            'CLS_D06_Jyu.vb内定義 g_Settei の設定
            g_Settei.Initialize()

            '運用設定（UnyouSettei）を取得する
            Call ReadUnyo_Settei()

            'フォームの入力コントロールの表示処理
            Call ChangeFromSettei_Hyoji()
            ' The font size comes from g_Settei, so ReadUnyo_Settei must run before this call.
            Call ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            'ヘッダー部の縮小
            lngRet = ShrinkHeaderPanel(strErrMsg)
            If lngRet <> 0 Then
                Exit Sub
            End If

            'スプレッド初期化
            lngRet = SpdInitialize(strErrMsg)
            If lngRet <> 0 Then Exit Sub

            'ウィンドウサイズの変更
            Dim intWindowState As Integer
            ' FormWindowState values: Normal 0, Minimized 1, Maximized 2. A stored 1 restores
            ' nothing at all. A stored 2 maximizes and ignores the saved bounds. Any other number
            ' applies each saved coordinate on its own, skipping keys that are missing or not
            ' numeric.
            lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf)
            If lngRet = 0 AndAlso IsNumeric(strBuf) Then
                intWindowState = CInt(strBuf)
                If intWindowState <> FormWindowState.Minimized Then
                    If intWindowState = FormWindowState.Maximized Then
                        Me.WindowState = FormWindowState.Maximized
                    Else

                        'ウィンドウ状態が取得でき最大化でない場合
                        '   各数値が取得できたら設定

                        lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf)
                        If lngRet = 0 AndAlso IsNumeric(strBuf) Then
                            Me.Left = CInt(strBuf)
                        End If
                        lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf)
                        If lngRet = 0 AndAlso IsNumeric(strBuf) Then
                            Me.Top = CInt(strBuf)
                        End If
                        lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf)
                        If lngRet = 0 AndAlso IsNumeric(strBuf) Then
                            Me.Width = CInt(strBuf)
                        End If
                        lngRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf)
                        If lngRet = 0 AndAlso IsNumeric(strBuf) Then
                            Me.Height = CInt(strBuf)
                        End If
                    End If
                End If
            End If

            'マスタメンテの状態が設定されているとき権限を取得
            lngRet = FK01_GetKengen(C_TOKMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_TokMst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_GENBAMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_GenbaMst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_HinMst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_MITDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_MitDsp, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_KIZAILST_PGID, FK01.gstrInpMan, m_nKyokaKbn_KizaiLst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_YOTEILST_PGID, FK01.gstrInpMan, m_nKyokaKbn_YoteiLst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_SYULST_PGID, FK01.gstrInpMan, m_nKyokaKbn_SyukkaLst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            lngRet = FK01_GetKengen(C_NHNSEQLST_PGID, FK01.gstrInpMan, m_nKyokaKbn_NhnSeqLst, strErrMsg)
            If lngRet <> 0 Then Exit Sub

            '得意先・現場・税・印
            '再検索等で必要な条件を初期化
            m_Target.Initialize()

            '伝票
            Me.txtJyuNo.Text = ""
            Me.txtMitNo.Text = ""

            '得意先
            Me.txtTokskCd.Text = ""
            Me.txtTokskNm1.Text = ""
            Me.txtTokskNm2.Text = ""

            'クラス変数を初期化（シーケンス・得意先）
            g_Seqsk.Initialize(False)
            g_Toksk.Initialize(False)

            '現場情報
            g_GenbaRec.Initialize()

            '請求締日チェック関数用クラスの初期化
            g_SimeYmdChkArgs.Initialize()

            '表示する税処理区分の設定
            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            '得意先の締日
            Me.lblTokskSime.Text = ""

            'ヘッダーの締表示設定
            FK04_GetComboSelectIndex(DirectCast(
                                        cboSimeType,
                                        Object),
                                        CStr(genmSimeType.Tuki), True, 0, 0)

            '↑↑↑ FK05_C_Dフレームワークより移行 ↓↓↓ --------------------------------------------------

            If FK01.gstrAddParam.Length = 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) AndAlso _
               FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) AndAlso _
               (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                FK01_WriteOpeLog(FK01.gstrAddParam(2), "データNo: " & FK01.gstrAddParam(3))
                SubChangeMode(MyMode.Edit_1)
                m_Target.JDATA_NO = CInt(FK01.gstrAddParam(3))
                SubModeEdit_2(MyMode.Edit_2, True)
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                ' With no permission, this message is set and InitErr stays False, so Finally
                ' switches to InitErr mode and shows the text.
                strErrMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            InitErr = True

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally

            If InitErr = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            'エラーメッセージ表示
            If strErrMsg <> "" Then
                ' The form is shown before the message box so that the message appears over a
                ' visible screen while Load is still running.
                MyBase.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' While the form is disabled, the wait cursor and the progress animation are shown;
    ''' re-enabling the form restores both.
    ''' </summary>
    Private Sub FRM_D06_001_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D06_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim strErrMsg As String = ""

        ' Closing is refused outright while either print flag is set.
        If (m_OnPrint_SyukkaList) OrElse m_OnPrint_NhnSeqLst Then
            MessageBox.Show("印刷処理中のためしばらくお待ち下さい", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
            Exit Sub
        End If


        Dim intRslt As MsgBoxResult
        Select Case m_Mode
            ' Only the Add_2 and Edit_2 modes ask for confirmation, and only when btnF5 is
            ' enabled. Any answer other than Yes cancels the close.
            Case MyMode.Add_2, MyMode.Edit_2
                '2012/08/31 データの有無を追加
                If btnF5.Enabled Then
                    intRslt = MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, _
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If intRslt <> MsgBoxResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

        End Select


        ' Every error in the saving steps is swallowed, so a failed INI write or log write never
        ' blocks the close.
        Try
            'Esc押下時もログ出力
            FK01_WriteOpeLog("終了", "")

            '照会中なら閉じる
            FK03Jyu.EndSansyo()

            'ウィンドウ状態を保存
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))

            'フォーム左座標を保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

            'フォーム上座標を保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))

            'フォーム幅を保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))

            'フォーム高さを保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))

            'スプレッドの幅を保存
            If m_saveSpdWidth = True Then
                Dim tmpStr As String = ""
                ' Each width is followed by a comma. Example: widths 60 and 120 are saved as
                ' "60,120,", which Load splits and reads back.
                For i As Integer = 0 To Me.spd1.ActiveSheet.ColumnCount - 1 Step 1
                    tmpStr = tmpStr & Me.spd1.ActiveSheet.Columns.Item(i).Width & ","
                Next
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", tmpStr)
            End If

            'Opner.Showしてる場合は戻る
            If m_Yobidasimoto_Handle <> 0 Then
                'FK01の「呼び元のハンドル」を取得する関数を使って呼び出し元を表示
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), strErrMsg)
            End If

        Catch ex As Exception
            'ｴﾗｰは無視
        End Try

    End Sub

    ''' <summary>
    ''' 非表示状態のグループ枠が開始した時用処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 計上区分で非表示になっているグループ枠が開始した時に実行する処理
    ''' </remarks>
    Private Sub pnlHd_Enter(sender As Object, e As System.EventArgs) _
        Handles pnlHd.Enter

        '非表示状態のグループ枠のコントロールが開始された場合、そのグループ枠を表示する
        If grpHd.Visible AndAlso grpHd.Height = 0 Then
            grpHd.Height = m_grpHdHeight
        End If

    End Sub

    ''' <summary>
    ''' ドロップダウンを強制的に表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtJyuNo.DropDownOpening, _
                txtMitNo.DropDownOpening, _
                txtTokskCd.DropDownOpening, _
                txtGenbaCd.DropDownOpening, _
                txtTanCd.DropDownOpening, _
                txtTekiCd.DropDownOpening, _
                txtZeiSum.DropDownOpening, _
                txtUnsoTanCd.DropDownOpening, _
                txtGotantouCd.DropDownOpening
        ' The built-in dropdown is cancelled. Instead, the KeyDown handler of the matching control
        ' is called with a made-up F4 key, so the dropdown button acts the same as pressing F4. A
        ' sender whose name matches none of the cases does nothing.
        e.Cancel = True

        'ドロップダウンボタン押下時のイベント処理のF4キーを発生
        Dim ekey As New System.Windows.Forms.KeyEventArgs(Keys.F4)
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case txtJyuNo.Name
                txtJyuNo_KeyDown(sender, ekey)
            Case txtMitNo.Name
                txtMitNo_KeyDown(sender, ekey)
            Case txtTokskCd.Name
                txtTokskCd_KeyDown(sender, ekey)
            Case txtGenbaCd.Name
                txtGenbaCd_KeyDown(sender, ekey)
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, ekey)
            Case txtUnsoTanCd.Name
                txtUnsoTanCd_KeyDown(sender, ekey)
            Case txtTekiCd.Name
                txtTekiCd_KeyDown(sender, ekey)
            Case txtZeiSum.Name
                txtZeiSum_KeyDown(sender, ekey)
            Case txtGotantouCd.Name
                txtGotantouCd_KeyDown(sender, ekey)
        End Select
    End Sub

    ''' <summary>NrmCtl_GotFocus処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' コントロールのフォーカス取得時、説明文字列表示を行います。
    ''' </remarks>
    ''' <hensyuNo></hensyuNo>
    ''' <sakuseiDate>2011,09,26</sakuseiDate>
    ''' <sakuseiNaiyou></sakuseiNaiyou>
    ''' <hensyuDate></hensyuDate>
    ''' <henNaiyou></henNaiyou>
    Private Sub NrmCtl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtDenYmd.GotFocus, _
                txtStartYmd.GotFocus, _
                txtTokskCd.GotFocus, _
                txtTanCd.GotFocus, _
                txtGotantou.GotFocus, _
                txtAdr2.GotFocus, _
                txtAdr1.GotFocus, _
                txtPostNo.GotFocus, _
                txtTelNo.GotFocus, _
                txtTekiCd.GotFocus, _
                txtTekiNm.GotFocus, _
                btnMemo.GotFocus, _
                txtZeiSum.GotFocus, _
                txtJyuNo.GotFocus, _
                cboTaxProcFl.GotFocus, _
                txtHaitYmd.GotFocus, _
                txtHaitTime.GotFocus, _
                txtGenbaNm2.GotFocus, _
                txtGenbaNm1.GotFocus, _
                txtGenbaCd.GotFocus, _
                txtKenmei.GotFocus, _
                txtTokskTno.GotFocus, _
                btnMeisaiKakudai.GotFocus, _
                btnSyukkaTorikesi.GotFocus, _
                chkSokudenNhnSeq.GotFocus, _
                chkSokudenSyukka.GotFocus, _
                txtTokskNm2.GotFocus, _
                txtTokskNm1.GotFocus, _
                txtUnsoTanCd.GotFocus, _
                txtMitNo.GotFocus, _
                txtSimeYmd.GotFocus, _
                radSimeYmdFirst_SimeSitei.GotFocus, _
                radSimeYmdFirst_UriKijun.GotFocus, _
                lblFilePath.GotFocus, _
                cboSimeType.GotFocus, _
                chkDenchoUpload.GotFocus, _
                txtGotantouCd.GotFocus, _
                btnF5.GotFocus, _
                btnF6.GotFocus, _
                btnF7.GotFocus, _
                btnF8.GotFocus, _
                btnF9.GotFocus, _
                btnF10.GotFocus, _
                btnF11.GotFocus, _
                btnF12.GotFocus

        ' Shows the help text for the focused control by its name; the -1 arguments are passed for
        ' every control handled here.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        'カレンダーの場合はテキスト全選択イベントを動作させる
        If TypeOf sender Is Ctl_GcColorDate Then

            Dim objMyCtrl As Ctl_GcColorDate
            objMyCtrl = CType(sender, Ctl_GcColorDate)

            ' For a date control that has a value, selects the two characters starting at index 4
            ' of its text. A date control without a value is left as it is.
            If IsNothing(objMyCtrl.Value) = False Then
                objMyCtrl.SelectionStart = 4
                objMyCtrl.SelectionLength = 2
            End If

            objMyCtrl = Nothing
        End If
    End Sub

    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As System.EventArgs) _
        Handles txtDenYmd.ModifiedChanged, _
                txtStartYmd.ModifiedChanged, _
                txtTokskCd.ModifiedChanged, _
                txtTanCd.ModifiedChanged, _
                txtGotantou.ModifiedChanged, _
                txtAdr2.ModifiedChanged, _
                txtAdr1.ModifiedChanged, _
                txtPostNo.ModifiedChanged, _
                txtTelNo.ModifiedChanged, _
                txtTekiCd.ModifiedChanged, _
                txtTekiNm.ModifiedChanged, _
                txtZeiSum.ModifiedChanged, _
                txtJyuNo.ModifiedChanged, _
                cboTaxProcFl.ModifiedChanged, _
                txtHaitYmd.ModifiedChanged, _
                txtHaitTime.ModifiedChanged, _
                txtGenbaNm2.ModifiedChanged, _
                txtGenbaNm1.ModifiedChanged, _
                txtGenbaCd.ModifiedChanged, _
                txtKenmei.ModifiedChanged, _
                txtTokskTno.ModifiedChanged, _
                txtTokskNm2.ModifiedChanged, _
                txtTokskNm1.ModifiedChanged, _
                txtUnsoTanCd.ModifiedChanged, _
                txtMitNo.ModifiedChanged, _
                txtSimeYmd.ModifiedChanged, _
                cboSimeType.ModifiedChanged, _
                txtGotantouCd.ModifiedChanged

        ' Only the control types listed below are read; any other sender leaves this False.
        Dim blnModifiedChanged As Boolean = False

        Select Case True
            Case TypeOf sender Is Ctl_GcColorText

                blnModifiedChanged = CType(sender, Ctl_GcColorText).Modified

            Case TypeOf sender Is Ctl_GcColorNum

                blnModifiedChanged = CType(sender, Ctl_GcColorNum).Modified

            Case TypeOf sender Is Ctl_GcColorDate

                blnModifiedChanged = CType(sender, Ctl_GcColorDate).Modified

            Case TypeOf sender Is Ctl_GcColorDate_NoFormat

                blnModifiedChanged = CType(sender, Ctl_GcColorDate_NoFormat).Modified

            Case TypeOf sender Is Ctl_GcColorCombo

                blnModifiedChanged = CType(sender, Ctl_GcColorCombo).Modified

            Case TypeOf sender Is Ctl_GcCdBox

                blnModifiedChanged = CType(sender, Ctl_GcCdBox).Modified

        End Select

        'コントロールの変更が発生した場合、データ更新ボタンを入力可能にする
        If blnModifiedChanged Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    ''' <summary>Enterキー押下時のフォーカス移動</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <hensyuNo></hensyuNo>
    ''' <sakuseiDate>2011,09,26</sakuseiDate>
    ''' <sakuseiNaiyou></sakuseiNaiyou>
    ''' <hensyuDate></hensyuDate>
    ''' <henNaiyou></henNaiyou>
    Private Sub NrmCtl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtDenYmd.KeyDown, _
                txtStartYmd.KeyDown, _
                txtGotantou.KeyDown, _
                txtAdr2.KeyDown, _
                txtAdr1.KeyDown, _
                txtPostNo.KeyDown, _
                txtTelNo.KeyDown, _
                txtTekiNm.KeyDown, _
                btnMemo.KeyDown, _
                txtZeiSum.KeyDown, _
                txtHaitYmd.KeyDown, _
                txtHaitTime.KeyDown, _
                txtGenbaNm2.KeyDown, _
                txtGenbaNm1.KeyDown, _
                txtKenmei.KeyDown, _
                txtTokskTno.KeyDown, _
                btnMeisaiKakudai.KeyDown, _
                btnSyukkaTorikesi.KeyDown, _
                chkSokudenNhnSeq.KeyDown, _
                chkSokudenSyukka.KeyDown, _
                txtTokskNm2.KeyDown, _
                txtTokskNm1.KeyDown, _
                txtSimeYmd.KeyDown, _
                radSimeYmdFirst_SimeSitei.KeyDown, _
                radSimeYmdFirst_UriKijun.KeyDown, _
                chkDenchoUpload.KeyDown

        ' Leaves the key alone while a dropdown is open, so Enter can act on the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                ' Enter moves focus forward and Shift+Enter moves it back. The key is marked
                ' handled so the control does not process Enter itself.
                Call SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select

    End Sub

End Class
