' Sets up a slip entry screen at startup, saves its layout on close, and handles the header
' fields' focus, key, validation and change events. Load runs a fixed chain of setup steps:
' program lock, shortcuts, master lists, numbering, screen settings, permissions and saved layout.
' Most steps return a status, and a failing status stops the chain through Exit Try, so the
' Finally block puts the form in the InitErr mode. Closing writes the window bounds and column
' widths to the same ini keys that Load reads. Header key handlers send Enter to the next control,
' and send Space, F4 or the side button to each field's own KeyDown search handler.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '初期表示
    Private Sub FRM_D11_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'エラーメッセージ
        Dim ret As Integer
        ' Holds the message shown by the Finally block. A non-empty value is displayed even when
        ' startup went on to succeed.
        Dim sMsg As String = ""
        ' Shared output buffer for every ini read in Load. Each read overwrites it, so it is
        ' checked right after each call.
        Dim sCheckNumeric As String = ""
        ' Set to True only on the last line of the Try, so any Exit Try or exception leaves it
        ' False and sends the form to InitErr.
        Dim bError As Boolean = False
        Try
            '他で起動されていないかをチェック
            ret = FK01_UpdateActivePG(gstrPgID, Handle, sMsg)
            ' Only a negative result stops startup here; a positive result continues. Most later
            ' steps stop on any nonzero result.
            If ret < 0 Then Exit Try

            'ショートカットキーを設定
            ret = SetShortcutsAll(sMsg)
            If ret <> 0 Then Exit Try

            'スプレッドの列幅をiniファイルから読込む。
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sCheckNumeric)
            ' spdWidth is a comma-separated list in column order. A column whose entry is missing
            ' or not numeric keeps its current width. For example, "80,120," on a four-column
            ' sheet sets columns 0 and 1 and leaves columns 2 and 3 alone, because the empty
            ' entries fail IsNumeric.
            If ret = 0 Then
                Dim arrWidth As String() = sCheckNumeric.Split(","c)
                For i = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If i <= arrWidth.Count - 1 AndAlso IsNumeric(arrWidth(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(arrWidth(i))
                    End If
                Next
            End If

            '課税区分情報をセット
            ret = FK14_SetKazeiInfo(m_KazeiAll, sMsg)
            If ret <> 0 Then
                ' Code 15 gets a specific message. Any other nonzero code keeps whatever the call
                ' put into sMsg.
                If ret = 15 Then
                    sMsg = "システムエラーです。" & C_CrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '伝区情報をマスタから取得してm_DenkuUriAll に設定
            ret = FK07_SetDenkuLst("5", m_DenkuUriAll, Nothing, sMsg, 1, "", False)
            ' As with the tax data, code 15 is given its own message and any other failure keeps
            ' the callee's text.
            If ret <> 0 Then
                If ret = 15 Then
                    sMsg = "システムエラーです。" & C_CrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            '規格(消費税)
            ret = FK02_Search_Hin(gunyZEI_CD, False, Nothing, FK02.FK02Siyokbn.SiyoAll)
            ' On 0 the item type code of the tax item is kept for later use. A positive result
            ' leaves m_sHinSyuCd_Zei unchanged and startup continues; only a negative result
            ' aborts.
            If ret = 0 Then
                m_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                Exit Try
            End If

            '品種コンボボックスリスト作成
            ret = FK07_SetHinsyuLst(True, m_Hinsyu, cboEditor_Hinsyu, sMsg, False, False)
            ' These combo list builders abort startup only on a negative result.
            If ret < 0 Then Exit Try

            '排ボックスリスト作成
            ret = FK07_SetHaiHenLst(genmHaihenFl.Haihai, m_HaitKbn, cboEditor_HaitKbn, sMsg, True)
            If ret < 0 Then Exit Try

            '単位マスタ情報リスト作成
            ret = FK07_SetTaniLst(m_Tani, cboEditor_Tani, sMsg, "", True)
            If ret < 0 Then Exit Try

            '課税売上マスタ情報リスト作成
            ret = FK07_SetKazeiLst(genmZeibun.Uri, m_KazeiUri, cboEditor_Kazei, sMsg, False)
            If ret < 0 Then Exit Try

            '締処理用日付情報を消去
            With m_KjnDate
                ' Cleared first so that StartUpSysYmd, read once from the server clock, also
                ' becomes the default slip date and the date passed to FK01_GetSaiban below.
                .Initialize()
                .StartUpSysYmd = gcnnMain.GetSvrTime(True)  '起動時のシステム日付を取得 
                .DefaultDenYmd = .StartUpSysYmd 'デフォルトの伝票年月日は 起動時のシステム日付 
            End With

            '保存用及び比較用クラスを初期化
            m_PreVal.Initialize()

            '画面制御用フラグ情報
            m_GamenKyoka.Initialize()

            '初期処理事業所がログイン事業所の場合
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' For any other setting, m_sKnskInitJigyouCd keeps its value.
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '採番情報を取得する
            ret = FK01_GetSaiban(False, "5", m_KjnDate.StartUpSysYmd, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, sMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Numbering info is fetched for the startup date, not the date entered later on the
            ' slip.
            If ret <> 0 Then Exit Try

            '伝票系機能によるコントロールの使用可、不使用を設定
            ret = DispSetting_By_DenpyoKinou(sMsg)
            If ret <> 0 Then Exit Try

            'C11項目設定によるフォーカス遷移のスキップ設定
            ret = SkipSetting_By_C11_KOUMOKU(sMsg)
            If ret <> 0 Then Exit Try

            'スプレッドタイプをセットする。
            spd1_Main.RowCount = 0

            '画面項目設定ファイルをクリアする。
            g_Settei.Initialize()

            '画面項目設定ファイルの読込
            ReadUnyo_Settei()

            '画面項目設定ファイルの設定内容に合うように画面を編集する。
            '「金額・数量（発）をスプレッドに表示する」
            ChangeFromSettei_Hyoji()

            '画面項目設定ファイルの設定内容に合うように画面及びスプレッドの表示サイズを編集する。
            '「スプレッドのフォントサイズ」
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '画面の表示サイズの変更をする。
            ret = ShrinkHeaderPanel(sMsg)
            ' These two steps are compared with C_NORMAL instead of 0.
            If ret <> C_NORMAL Then Exit Try

            'スプレッドを初期化する。
            ret = SpdInitialize(sMsg)
            If ret <> C_NORMAL Then Exit Try

            '画面最大化ONならwindow状態を元に戻す
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sCheckNumeric)
            ' WindowState holds the integer form of the saved enum. A value of 2 maximizes. A
            ' value of 1 leaves the designer position and size. Any other number, such as 0,
            ' restores Left, Top, Width and Height, each only if its own key reads back as
            ' numeric.
            If ret = C_NORMAL AndAlso IsNumeric(sCheckNumeric) Then
                Select Case CInt(sCheckNumeric)
                    Case 1 ' Normal
                    Case 2 'Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        '画面最大化OFFならフォームサイズを復元
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sCheckNumeric)
                        If ret = C_NORMAL AndAlso IsNumeric(sCheckNumeric) Then
                            Me.Left = CInt(sCheckNumeric)
                        End If
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sCheckNumeric)
                        If ret = C_NORMAL AndAlso IsNumeric(sCheckNumeric) Then
                            Me.Top = CInt(sCheckNumeric)
                        End If
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sCheckNumeric)
                        If ret = C_NORMAL AndAlso IsNumeric(sCheckNumeric) Then
                            Me.Width = CInt(sCheckNumeric)
                        End If
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sCheckNumeric)
                        If ret = C_NORMAL AndAlso IsNumeric(sCheckNumeric) Then
                            Me.Height = CInt(sCheckNumeric)
                        End If
                End Select
            End If

            '各種権限を取得する
            '取引先マスタ
            ret = FK01_GetKengen(C_TOKMST_PGID, gstrInpMan, m_nKyokaKbn_TokMst, sMsg)
            If ret <> 0 Then Exit Try
            '現場マスタ
            ret = FK01_GetKengen(C_GENBAMST_PGID, gstrInpMan, m_nKyokaKbn_GenbaMst, sMsg)
            If ret <> 0 Then Exit Try
            '品マスタ
            ret = FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sMsg)
            If ret <> 0 Then Exit Try
            '器材一覧
            ret = FK01_GetKengen(C_KIZAILST_PGID, gstrInpMan, m_nKyokaKbn_KizaiLst, sMsg)
            If ret <> 0 Then Exit Try
            '売上予定一覧
            ret = FK01_GetKengen(C_YOTEILST_PGID, gstrInpMan, m_nKyokaKbn_YoteiLst, sMsg)
            If ret <> 0 Then Exit Try
            '荷主一覧
            ret = FK01_GetKengen(C_NHNLST_PGID, gstrInpMan, m_nKyokaKbn_NhnLst, sMsg)
            If ret <> 0 Then Exit Try
            '受入入力
            ret = FK01_GetKengen(C_JYUDSP_PGID, gstrInpMan, m_nKyokaKbn_JyuDsp, sMsg)
            If ret <> 0 Then Exit Try

            '更新対象データレコードを初期化する
            m_Target.Initialize()

            ' Header fields are cleared before the mode is chosen, so the first screen starts
            ' blank.
            txtDenNo.Text = ""          '伝票番号
            txtJyuNo.Text = ""          '受入番号
            txtKensyuNo.Text = ""       '検収番号
            txtSeibiUriNo.Text = ""     '正番売上番号
            txtTokskCd.Text = ""        '取引先コード
            txtTokskNm1.Text = ""       '取引先名称1
            txtTokskNm2.Text = ""       '取引先名称2
            txtGenbaCd.Text = ""        '現場コード
            txtGenbaNm1.Text = ""       '現場名称1
            txtGenbaNm2.Text = ""       '現場名称2

            '取引先情報を初期化
            m_Toksk.Initialize(False)

            '請求取引先情報を初期化
            m_Seqsk.Initialize(False)

            '現場情報を初期化
            m_GenbaRec.Initialize()

            '取引先締チェック引数クラスの初期化
            m_SimeYmdChkArgs.Initialize()

            m_sKaisyuCd = ""

            '消費税処理区分指定
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            '取引先締
            lblTokskSime.Text = ""

            '検索画面の締処理区分
            FK04_GetComboSelectIndex(Me.cboSimeType, CStr(CbmIn_All), True, 0, 0)

            ' Immediate-edit launch needs exactly four parameters: element 1 a numeric caller
            ' handle, element 2 the literal 即時修正, and element 3 a numeric data number, plus edit
            ' or view permission. Element 0 is not checked. For example, {x, "1234", "即時修正", "56"}
            ' stores handle 1234 and loads data number 56. This branch is tested before the add,
            ' edit and delete permission branches.
            If gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) AndAlso gstrAddParam(2) = "即時修正" _
            AndAlso IsNumeric(gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then

                '即時修正として呼び出された場合

                '呼出元のハンドルを保存
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                'モードを修正１に変更
                SubChangeMode(MyMode.Edit_1)

                '引き数から取得したデータを元に修正２に移行
                m_Target.DATA_NO = CInt(gstrAddParam(3))
                ' The form is moved to Edit_1 before SubModeEdit_2 is called, which is the same
                ' state the slip number Enter path starts from. DATA_NO is set directly instead of
                ' being picked through the search.
                SubModeEdit_2(MyMode.Edit_2, True, False)

            ElseIf m_Kengen.Add Then
                '追加権限を持っている場合

                'モードを追加に変更
                SubModeAdd_1()

            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                '修正権限または照会権限を持っている場合

                'モードを修正に変更
                SubModeEdit_1(MyMode.Edit_1)

            ElseIf m_Kengen.Delete Then
                '削除権限を持っている場合

                'モードを削除に変更
                SubModeEdit_1(MyMode.Delete_1)

            Else

                '権限がない場合
                sMsg = "この画面の操作権限がありません。"
                ' Leaves bError False, so the Finally block switches to InitErr and shows this
                ' message.
                Exit Try

            End If

            '起動成功
            bError = True

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the frame of Load itself, so the message names
            ' this form class and Load, not the method that threw.
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message & C_CrLf2 & stk.GetMethod.ReflectedType.ToString & C_CrLf &
            stk.GetMethod.Name

        Finally

            '起動失敗時
            If Not bError Then

                '初期処理（エラー）
                SubChangeMode(MyMode.InitErr)

            End If

            'エラーメッセージがある場合
            If sMsg <> "" Then

                '画面を表示する
                Me.Show()
                ' The form is shown first so the message box appears over the visible screen while
                ' Load is still running.
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Toggling Enabled is what shows or hides the wait cursor and progress animation.
    ''' </summary>
    Private Sub FRM_D11_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged

        If Enabled Then

            '通常のカーソルに戻す
            Cursor = Cursors.Default

            '処理中アニメーションを非表示
            Ani_ProgressRev1.EndDsp()

        Else

            '同期処理中は砂時計を表示する
            Cursor = Cursors.WaitCursor

            '処理中アニメーションを表示
            Ani_ProgressRev1.StartDsp()

        End If

    End Sub

    Private Sub FRM_D11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '新規入力、または変更中なら、画面を閉じてよいかの問い合わせを行う
        Select Case m_Mode

            ' The confirm prompt appears only in the two second-stage modes, and only while btnF5
            ' is enabled; elsewhere the form closes without asking.
            Case MyMode.Add_2, MyMode.Edit_2
                If btnF5.Enabled Then

                    If MessageBox.Show(
                        "入力内容を破棄して、終了してもよろしいですか？",
                        C_GAMEN_NAME,
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Question) <> DialogResult.Yes Then

                        ' Cancelling returns at once, so no log, ini or caller-focus step runs for
                        ' a cancelled close.
                        e.Cancel = True
                        Exit Sub

                    End If
                End If

        End Select

        ' All close-time work sits in one Try with an empty Catch. A failure cannot block closing,
        ' but every step after the failing one is skipped.
        Try
            '終了ログを書込む
            FK01_WriteOpeLog("終了", "")

            '伝票参照画面の終了処理（呼ばれていない場合は内部で何もしない）
            FK03Uri.EndSansyo()

            '受入検索    
            FK03Jyu.EndSansyo()

            '画面状態（大きさ）
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            ' Stored as the enum's integer, which is what Load's Select Case reads back.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            ' When minimized or maximized, the normal size and position are saved. Load ignores them
            ' when WindowState is 2.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))

            'スプレッドの列幅を保存する(データ変更時のみ)
            If m_saveSpdWidth Then
                ' Each width is followed by a comma, so two columns of 80 and 120 give "80,120,".
                ' The trailing empty entry is ignored by Load's IsNumeric check. Widths are saved
                ' only when m_saveSpdWidth is set.
                Dim buf As String = ""
                For i = 0 To spd1.ActiveSheet.ColumnCount - 1
                    buf = buf & spd1.ActiveSheet.Columns(i).Width & ","
                Next
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", buf)
            End If

            '呼出元の画面に戻る
            If m_Yobidasimoto_Handle <> 0 Then
                ' Non-zero only after an immediate-edit launch; focus then returns to the calling
                ' window.
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
            ' 握りつぶし
        End Try

    End Sub

    ''' <summary>
    ''' Re-expands the header group to its stored height when it is visible but collapsed to zero.
    ''' </summary>
    Private Sub pnlHd_Enter(sender As Object, e As EventArgs) Handles pnlHd.Enter

        '間口を表示
        If grpHd.Visible AndAlso grpHd.Height = 0 Then
            grpHd.Height = m_grpHdHeight
        End If

    End Sub

    ''' <summary>
    ''' The dropdown is cancelled and replaced by a synthetic F4 press sent to the field's own
    ''' KeyDown handler, so the side button acts like F4. The handler is chosen by comparing the
    ''' sender's Name with each field's name.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening, txtTokskCd.DropDownOpening, txtGenbaCd.DropDownOpening, txtTanCd.DropDownOpening, txtTekiCd.DropDownOpening, txtZeiSum.DropDownOpening
        e.Cancel = True
        Dim args As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name      '伝票番号横検索ボタン
                txtDenNo_KeyDown(sender, args)
            Case txtTokskCd.Name    '取引先コード横検索ボタン
                txtTokskCd_KeyDown(sender, args)
            Case txtGenbaCd.Name    '現場コード横検索ボタン 
                txtGenbaCd_KeyDown(sender, args)
            Case txtTanCd.Name      '担当コード横検索ボタン
                txtTanCd_KeyDown(sender, args)
            Case txtTekiCd.Name     '摘要コード横検索ボタン
                txtTekiCd_KeyDown(sender, args)
            Case txtZeiSum.Name     '消費税横計算機起動ボタン
                txtZeiSum_KeyDown(sender, args)
        End Select
    End Sub

    ''' <summary>
    ''' Every listed control shows its description text on focus.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
        txtDenNo.GotFocus,
        txtDenYmd.GotFocus,
        txtSimeYmd.GotFocus,
        txtTokskCd.GotFocus,
        txtTanCd.GotFocus,
        txtGotantou.GotFocus,
        txtAdr2.GotFocus,
        txtAdr1.GotFocus,
        txtPostNo.GotFocus,
        txtTelNo.GotFocus,
        txtTokskTno.GotFocus,
        txtTekiCd.GotFocus,
        txtTekiNm.GotFocus,
        btnMemo.GotFocus,
        txtZeiSum.GotFocus,
        txtKenmei.GotFocus,
        chkKeijoFl.GotFocus,
        txtJyuNo.GotFocus,
        cboTaxProcFl.GotFocus,
        txtHaitYmd.GotFocus,
        txtHaitTime.GotFocus,
        txtGenbaNm2.GotFocus,
        txtGenbaNm1.GotFocus,
        txtGenbaCd.GotFocus,
        btnGenkaOnly.GotFocus,
        chkSokudenNhn.GotFocus,
        txtTokskNm2.GotFocus,
        txtTokskNm1.GotFocus,
        txtKensyuNo.GotFocus,
        txtSeibiUriNo.GotFocus,
        cboSimeType.GotFocus,
        btnF5.GotFocus,
        btnF6.GotFocus,
        btnF7.GotFocus,
        btnF8.GotFocus,
        btnF9.GotFocus,
        btnF10.GotFocus,
        btnF11.GotFocus,
        btnF12.GotFocus

        '説明文表示処理
        ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        '日付コントロールなら
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' The match is by type-name string, so only that exact type is caught. When a value is
            ' present, the two characters starting at index 4 are selected.
            Dim cld As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(cld.Value) Then
                cld.SelectionStart = 4
                cld.SelectionLength = 2
            End If
            cld = Nothing
        End If

    End Sub

    ''' <summary>
    ''' ModifiedChanged also fires when Modified is cleared, so the update-button call runs only
    ''' when the flag is now True. Each control type is tested separately because each one's
    ''' Modified is read through its own type.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) Handles _
        txtDenNo.ModifiedChanged,
        txtDenYmd.ModifiedChanged,
        txtSimeYmd.ModifiedChanged,
        txtTokskCd.ModifiedChanged,
        txtTanCd.ModifiedChanged,
        txtGotantou.ModifiedChanged,
        txtAdr2.ModifiedChanged,
        txtAdr1.ModifiedChanged,
        txtPostNo.ModifiedChanged,
        txtTelNo.ModifiedChanged,
        txtTokskTno.ModifiedChanged,
        txtTekiCd.ModifiedChanged,
        txtTekiNm.ModifiedChanged,
        txtZeiSum.ModifiedChanged,
        txtKenmei.ModifiedChanged,
        txtJyuNo.ModifiedChanged,
        cboTaxProcFl.ModifiedChanged,
        txtHaitYmd.ModifiedChanged,
        txtHaitTime.ModifiedChanged,
        txtGenbaNm2.ModifiedChanged,
        txtGenbaNm1.ModifiedChanged,
        txtGenbaCd.ModifiedChanged,
        txtTokskNm2.ModifiedChanged,
        txtTokskNm1.ModifiedChanged,
        txtKensyuNo.ModifiedChanged,
        txtSeibiUriNo.ModifiedChanged,
        cboSimeType.ModifiedChanged

        If TypeOf (sender) Is Ctl_GcColorText Then
            If CType(sender, Ctl_GcColorText).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        ElseIf TypeOf (sender) Is Ctl_GcColorNum Then
            If CType(sender, Ctl_GcColorNum).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        ElseIf TypeOf (sender) Is Ctl_GcColorDate Then
            If CType(sender, Ctl_GcColorDate).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        ElseIf TypeOf (sender) Is Ctl_GcColorDate_NoFormat Then
            If CType(sender, Ctl_GcColorDate_NoFormat).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        ElseIf TypeOf (sender) Is Ctl_GcColorCombo Then
            If CType(sender, Ctl_GcColorCombo).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        ElseIf TypeOf (sender) Is Ctl_GcCdBox Then
            If CType(sender, Ctl_GcCdBox).Modified Then
                ChangeKosinBtnStateToCanUse()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Skipped while a dropdown is open, so Enter can pick a list item. Otherwise Enter moves
    ''' forward, and Shift+Enter moves backward because Not e.Shift is passed as the direction.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        txtDenYmd.KeyDown,
        txtSimeYmd.KeyDown,
        txtGotantou.KeyDown,
        txtAdr2.KeyDown,
        txtAdr1.KeyDown,
        txtPostNo.KeyDown,
        txtTelNo.KeyDown,
        txtTokskTno.KeyDown,
        txtTekiNm.KeyDown,
        btnMemo.KeyDown,
        txtZeiSum.KeyDown,
        txtKenmei.KeyDown,
        chkKeijoFl.KeyDown,
        txtJyuNo.KeyDown,
        txtHaitYmd.KeyDown,
        txtHaitTime.KeyDown,
        txtGenbaNm2.KeyDown,
        txtGenbaNm1.KeyDown,
        txtTokskNm2.KeyDown,
        txtTokskNm1.KeyDown,
        txtKensyuNo.KeyDown,
        txtSeibiUriNo.KeyDown

        'ドロップダウン表示中なら処理を行わない
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select

    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTokskCd.KeyPress, txtGenbaCd.KeyPress, txtTanCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress
        ' A full-width space typed in a code field is swallowed and handled like the Space key.
        ' Those KeyDown handlers treat Space as a search request.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim args As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtTokskCd.Name        '取引先コード
                    txtTokskCd_KeyDown(sender, args)
                Case txtGenbaCd.Name        '現場コード
                    txtGenbaCd_KeyDown(sender, args)
                Case txtTanCd.Name          '担当コード
                    txtTanCd_KeyDown(sender, args)
                Case txtTekiCd.Name         '摘要コード
                    txtTekiCd_KeyDown(sender, args)
                Case txtZeiSum.Name         '消費税額
                    txtZeiSum_KeyDown(sender, args)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Every listed control must be a GcTextBox or the DirectCast throws. Leading and trailing
    ''' spaces are removed when focus leaves.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtGotantou.Validating,
        txtAdr2.Validating,
        txtAdr1.Validating,
        txtPostNo.Validating,
        txtTelNo.Validating,
        txtTokskTno.Validating,
        txtTekiNm.Validating,
        txtKenmei.Validating,
        txtGenbaNm2.Validating,
        txtGenbaNm1.Validating,
        txtTokskNm2.Validating,
        txtTokskNm1.Validating

        With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
            .Text = .Text.Trim
        End With

    End Sub

    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_HenkKbn.KeyDown, cboEditor_HaitKbn.KeyDown
        ' While the list is open, Back and Delete are left to the dropdown.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Dim args As KeyEventArgs = e
        Select Case args.KeyCode
            Case Keys.Back, Keys.Delete
                ' The key is consumed even when nothing changes. The combo is reset to index 0 and
                ' marked Modified only when it is enabled, editable and not already at index 0.
                args.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    If .Enabled AndAlso Not .ReadOnly AndAlso Not (.SelectedIndex = 0) Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With

        End Select
    End Sub

    ''' <summary>
    ''' Enter in Edit_1 or Delete_1 loads a slip: a blank number opens the search first, and a
    ''' non-blank number then advances to the second stage. In other modes Enter only moves focus.
    ''' Space and F4 open the search whenever the field is editable.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown

        ' Filled by ShowSansyo. Element 0 is read only when the search returns 0.
        Dim datFK03 As New List(Of FK03Uri.gtypFK03Uri)

        Select Case e.KeyCode

            Case Keys.Enter

                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then

                    e.Handled = True

                    '入力チェック
                    txtDenNo_Validating(sender, Nothing)

                    If Trim(txtDenNo.Text) = "" Then

                        '検索画面を表示
                        Dim rtn As Integer = FK03Uri.ShowSansyo(Me, datFK03, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                        ' Brings this form back to the front after the search window closes,
                        ' whatever the result.
                        FK01_FncToTopGamen(Handle, "")

                        If rtn = 0 Then

                            With datFK03(0)

                                '伝票番号
                                txtDenNo.Text = .DEN_NO
                                'Modifiedがクリアされないので
                                txtDenNo.Modified = False

                                '受入番号
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                '検収番号
                                If .KENSYU_NO = "0" Then
                                    ' A number of "0" is shown as blank. The same rule applies to
                                    ' the other serial number below.
                                    txtKensyuNo.Text = ""
                                Else
                                    txtKensyuNo.Text = .KENSYU_NO
                                End If
                                txtKensyuNo.Modified = False
                                '正番売上番号
                                If .SEIBIURI_NO = "0" Then
                                    txtSeibiUriNo.Text = ""
                                Else
                                    txtSeibiUriNo.Text = .SEIBIURI_NO
                                End If
                                txtSeibiUriNo.Modified = False
                                '取引先コード
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                '取引先名称1
                                txtTokskNm1.Text = .TOKSK_NM1
                                '取引先名称2
                                txtTokskNm2.Text = .TOKSK_NM2
                                '消費税処理区分指定
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                '締日
                                FK04_GetComboSelectIndex(Me.cboSimeType, CStr(.SIME_TYPE), True, 0, 0)

                            End With

                            ' Copies the search result's keys into m_Target for use by
                            ' SubModeEdit_2.
                            With m_Target
                                .DATA_NO = datFK03(0).DATA_NO
                                .JDATA_NO = datFK03(0).JDATA_NO
                                .GENKAKE_FL = datFK03(0).GENKAKE_FL
                                .TAX_PROC_FL = datFK03(0).TAX_PROC_FL
                            End With

                            'フラグセット
                            m_bAutoDenpyoBox = True

                        Else
                            'フラグセット
                            m_bAutoDenpyoBox = False
                        End If

                    End If

                    ' A typed number skips the search and goes straight to the second stage. In
                    ' that case m_Target and m_bAutoDenpyoBox are not updated here.
                    If Trim(txtDenNo.Text) <> "" Then
                        If m_Mode = MyMode.Edit_1 Then
                            'モードを修正（２）に変更
                            SubModeEdit_2(MyMode.Edit_2, False, False)
                        Else
                            'モードを削除（２）に変更
                            SubModeEdit_2(MyMode.Delete_2, False, False)
                        End If
                    End If

                Else

                    ' Outside the two first-stage modes, Enter just moves to the next control.
                    e.Handled = True
                    '次のコントロールへフォーカス設定
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                End If

            ' Works in any mode while the field is editable, unlike the Enter path.
            Case Keys.Space, Keys.F4
                '伝票検索画面表示
                If txtDenNo.ReadOnly = False Then

                    e.Handled = True
                    Dim rtn As Integer = FK03Uri.ShowSansyo(Me, datFK03, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                    FK01_FncToTopGamen(Handle, "")

                    If rtn = 0 Then

                        '伝票番号
                        txtDenNo.Text = datFK03(0).DEN_NO
                        'Modifiedがクリアされないので
                        txtDenNo.Modified = False

                        ' In Add_2 only the slip number is filled; the other header fields and
                        ' m_Target keep their current values.
                        If m_Mode <> MyMode.Add_2 Then
                            With datFK03(0)

                                '受入番号
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                '検収番号
                                If .KENSYU_NO = "0" Then
                                    txtKensyuNo.Text = ""
                                Else
                                    txtKensyuNo.Text = .KENSYU_NO
                                End If
                                txtKensyuNo.Modified = False
                                '正番売上番号
                                If .SEIBIURI_NO = "0" Then
                                    txtSeibiUriNo.Text = ""
                                Else
                                    txtSeibiUriNo.Text = .SEIBIURI_NO
                                End If
                                txtSeibiUriNo.Modified = False
                                '取引先コード
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                '取引先名称1
                                txtTokskNm1.Text = .TOKSK_NM1
                                '取引先名称2
                                txtTokskNm2.Text = .TOKSK_NM2
                                '消費税処理区分指定
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                '締日
                                FK04_GetComboSelectIndex(Me.cboSimeType, CStr(.SIME_TYPE), True, 0, 0)

                            End With
                            With m_Target
                                .DATA_NO = datFK03(0).DATA_NO
                                .JDATA_NO = datFK03(0).JDATA_NO
                                .GENKAKE_FL = datFK03(0).GENKAKE_FL
                                .TAX_PROC_FL = datFK03(0).TAX_PROC_FL
                            End With
                        End If

                        'フラグセット
                        m_bAutoDenpyoBox = True

                        ' The mode moves to a second stage only from Edit_1 or Delete_1. In other
                        ' modes the picked slip just fills the fields.
                        If m_Mode = MyMode.Edit_1 Then
                            '修正(２)へ
                            SubModeEdit_2(MyMode.Edit_2, False, False)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            '削除(２)へ
                            SubModeEdit_2(MyMode.Delete_2, False, False)
                        End If
                    Else
                        'フラグセット
                        m_bAutoDenpyoBox = False
                    End If

                End If

        End Select

    End Sub

End Class
