' Holds the save-side actions of the estimate entry form: launching the product schedule program,
' and adding, changing or deleting the current estimate. The add, change and delete routines share
' one pattern. Each disables the form, writes an operation log, checks and prepares m_MitNew /
' m_MitOld, asks for confirmation if needed, fills m_BgKousin and starts bgwKousin. Any early exit
' instead fills m_BgKousin with an Err result and focus hints and calls SubAfterKousinBtn.
' ReadHdControlsToStruct must run after ErrCheck_2 and before the tax calculation, because that
' calculation reads the header it fills. KickHinYoteiLst registers the target program ID, starts
' the external exe and hands waiting over to bgwKick_WithWait.
Option Strict Off
Option Explicit On

Imports VBReport.Shared.CellReport

Imports System.Data.SqlClient  'Try(SQL)Catchでエラー

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001




    ''' <summary>
    ''' Launches the external product schedule program for one item, warehouse and delivery date. It
    ''' first checks that the program may be opened and brings this form's top screen forward. It
    ''' then registers the program ID, starts the process and finally runs bgwKick_WithWait to wait
    ''' on it. The three flags below record how far this got, so the Finally block undoes only what
    ''' was done.
    ''' </summary>
    Private Sub KickHinYoteiLst(ByVal PI_HinCd As String, ByVal PI_SoukoCd As String, ByVal PI_HaitYmd As String)
        '================================================================================
        '商品予定表の自動起動
        '================================================================================
        'IN:   PI_xxxx     商品コード、倉庫コード、配達日付
        '================================================================================

        Dim strErrMsg As String = ""

        Dim ret As Integer
        Dim wkstrScript As String = ""  'シェルパス
        Dim wkstrParam As String = ""  ''パラメータ
        Dim wkPgid As String = ""       ''見積入力で起動時の端末とPGID
        Dim wkTanmatu As String = ""    '

        ''未応答回避（ダイアログも）
        Dim wkbln起動確認 As Boolean = False    'チェックあり時で使用
        ' Becomes True only when Process.Start returned a process object. Together with wkbln起動確認,
        ' it decides whether the program ID registration must be cleared here.
        Dim wkblnStart起動 As Boolean = False
        ' Set only after the wait worker has started. In that case the Finally block does nothing:
        ' the form stays disabled and the registration is not cleared here.
        Dim wkblnClear As Boolean = False    ''起動できから解除しなくてよい

        Dim ptr As IntPtr

        Try
            '画面固有
            With m_BgKick_WithWait
                ' The kick settings are reset and tagged with the task type and target program ID
                ' before any check runs. The worker that reads them is started only at the very
                ' end of the Try.
                .Initialize()
                .TaskType = bgKickType.KickYoteiLst
                .TargetPgId = C_YOTEILST_PGID
            End With
            ' Every failure path re-enables the form in Finally. On success it stays disabled
            ' while the external program runs.
            Me.Enabled = False

            Call Com05_PathBuild(gstrExeDirNm, C_YOTEILST_EXENAME, wkstrScript)
            ' Arguments are joined with single spaces in a fixed order: company, input person,
            ' terminal, terminal name, a literal 0, then the trimmed item code, warehouse code and
            ' delivery date. For example, item "A01 " and warehouse "W1" end the line with "... 0
            ' A01 W1 20240101".
            wkstrParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & 0 & " " & PI_HinCd.Trim & " " & PI_SoukoCd.Trim & " " & PI_HaitYmd.Trim

            ''起動埋るかPG判定(元でエラーにする)
            If (CheckHyojiPG(C_YOTEILST_PGID, "商品予定表", "呼出し", strErrMsg) <> 0) Then
                Exit Try
            End If
            ''トップ画面に戻る(実行中決定した後でも一度でる。)
            ptr = Me.Handle
            ' A negative return aborts. The same call is repeated in Finally on every failure path
            ' to return to the top screen.
            If (FK01_FncToTopGamen(ptr, strErrMsg) < 0) Then
                Exit Try
            End If

            ''起動先PGのテーブルに登録
            ret = FK01_FncEntry_PGID(C_YOTEILST_PGID, wkTanmatu, wkPgid, strErrMsg, False)
            If (ret <> 0) Then
                If (ret > 0) Then
                    '他の端末が登録
                    strErrMsg = "他の端末で 『" & wkPgid & "』" & " が起動されているため、" & vbCrLf &
                                                "この端末で 『商品予定表』" & " を起動することはできません。"
                Else
                    'その他
                End If
                Exit Try
            End If
            ' From here on the registration exists, so any later failure must clear it in Finally.
            wkbln起動確認 = True

            ''起動先PGを起動---------
            If (System.Diagnostics.Process.Start(wkstrScript, wkstrParam) Is Nothing) Then  'エラーでカバー(ないと中断)
                strErrMsg = "『商品予定表』の起動に失敗しました。"
            Else
                wkblnStart起動 = True
                bgwKick_WithWait.RunWorkerAsync()
                wkblnClear = True '起動後で非同期
            End If


        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message gets this class name
            ' and method name appended after the exception text.
            Dim methodInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & methodInfo.GetMethod().ReflectedType.ToString() & vbCrLf & methodInfo.GetMethod().Name

        Finally
            ''起動後ループ等の解除で使う
            'PG登録解除
            If (wkblnClear = False) Then
                'エラー時等
                ptr = Me.Handle
                Dim wkRetTop As String = ""
                ' The result goes into a throwaway variable so it cannot overwrite the error
                ' message about to be shown.
                Call FK01_FncToTopGamen(ptr, wkRetTop)
                Me.Enabled = True
                If (strErrMsg <> "") Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' Clears the registration only when it was made but no process started. strErrMsg
                ' is reused here, so a failed clear shows its own message afterwards.
                If (wkbln起動確認 = True And wkblnStart起動 = False) Then
                    ret = FK01_FncClear_PGID(C_YOTEILST_PGID, strErrMsg)
                    If (ret <> 0) Then       ''起動出来たら解除は起動先で行う
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Adds a new estimate. Any nonzero return from the reading, checking, header and tax steps
    ''' exits the Try with the message in strErrMsg. The actual insert runs in bgwKousin using the
    ''' prepared m_MitNew and lists.
    ''' </summary>
    Private Sub SubDataInsert()

        Dim strErrMsg As String = ""
        Dim strMsg2 As String = ""
        Dim ctlFocus As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1

        Dim wkblnAfterAction As Boolean = False

        Try
            '-----------------------------------------------------------------
            ''前処理 SPREAD->Click->Cell
            ''Detailsは項目とGcColorTextと共に更新
            m_nSokudenType = enmSokudenType.None
            ' Commits any cell still being edited in the spread, so ReadSpdToList reads the value
            ' the user last typed.
            Call CellUpdateFromEditor(btnF5)
            Me.Enabled = False    ''消すとでなくなる？
            '-----------------------------------------------------------------

            ''操作ログ出力
            Call FK01_WriteOpeLog("追加",
                                    "得意先コード: " & txtTokskCd.Text &
                                    ", 伝票日付: " & txtDenYmd.Text.Trim)
            '-----------------------------------------------------------------
            ''SPREADから読み込みListに格納
            If (ReadSpdToList(strErrMsg) <> 0) Then
                'エラーフォーカス設定
                Exit Try
            End If

            '-----------------------------------------------------------------
            ''エラーチェック等
            If (ErrCheck_2(ctlFocus, intFocusRow, intFocusCol, strErrMsg) <> 0) Then
                ' ErrCheck_2 also returns the control, row and column to focus. These reach
                ' SubAfterKousinBtn through m_BgKousin in Finally.
                Exit Try
            End If
            '-----------------------------------------------------------------
            ''ヘッダ部コントロールから更新用ストラクチャに格納(Structureへ格納)
            If (ReadHdControlsToStruct(strErrMsg) <> 0) Then
                Exit Try
            End If

            ' Computes tax over the whole detail list per slip, using the header's tax rounding
            ' flag and the customer's tax rounding flag. Totals by rate are written into
            ' g_TotalByZeirit, and m_MitNew supplies the header values for the single-pass
            ' calculation.
            With m_clsMit
                If (.SetBdList_DenpyoZei(m_MitNew.TAX_PROC_FL,                 '証憑の税処理端数区分
                                         m_Toksk.TAX_HSU_FL,
                                         True,        '伝票でまとめて計算
                                         g_TotalByZeirit,
                                         m_MitNew,     '伝票ヘッダ部 (一発計算用)
                                         m_MitOld,     ''無視される
                                         strErrMsg) <> 0) Then
                    Exit Try
                End If
            End With

            '-----------------------------------------------------------------
            '確認メッセージを出す
            '------------------------------
            If (strMsg2 <> "") Then
                '追加更新 or 何かを持って行く
                If (MessageBox.Show(strMsg2 & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes) Then
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------
            '「速伝T」から訂正データの場合
            If chkSokuden_Mit.Checked = True Then
                m_nSokudenType = enmSokudenType.MitLst
            End If
            '-----------------------------------------------------------------
            ''非同期Job起動
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                ' The update timestamp is taken once here, before the worker starts, so the worker
                ' uses this single value rather than reading its own.
                .MntYmd = gcnnMain.GetSvrTime(False)  '登録更新日時生成
                'ストラクチャ格納後
            End With

            ' Clears any launch settings left from an earlier KickHinYoteiLst while the update
            ' worker runs.
            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()
            ' Set only after RunWorkerAsync returned. If starting the worker throws, Finally still
            ' reports the failure.
            wkblnAfterAction = True
        Catch ex As Exception
            Dim methodInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & methodInfo.GetMethod().ReflectedType.ToString() & vbCrLf & methodInfo.GetMethod().Name

        Finally
            ' Reached on a check failure, a declined dialog or an exception. A declined dialog
            ' leaves ErrMsg empty and the focus row and column at -1, so only the result and the
            ' control are passed on.
            If (wkblnAfterAction = False) Then
                'aiFocusだけ有効にする
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = ctlFocus
                End With

                Call SubAfterKousinBtn()
            End If

        End Try
    End Sub



    ''' <summary>
    ''' Saves changes to an existing estimate through the same steps as an add. It also asks for
    ''' confirmation when an issued slip is being switched to lost order.
    ''' </summary>
    Private Sub SubDataUpdate()
        '================================================================================

        Dim strErrMsg As String = ""
        Dim strMsg2 As String = ""
        Dim ctlFocus As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1

        Dim wkblnAfterAction As Boolean = False

        Try
            '---------------------------------------------------------------------
            ''前処理 SPREAD->Click->Cell
            ''Detailsは項目とGcColorTextと共に更新
            m_nSokudenType = enmSokudenType.None
            Call CellUpdateFromEditor(btnF5)
            Me.Enabled = False    ''消すとでなくなる？
            '---------------------------------------------------------------------

            ''操作ログ出力
            Call FK01_WriteOpeLog("修正",
                                    "見積No: " & txtMitNo.Text &
                                    ", 得意先コード: " & txtTokskCd.Text &
                                    ", 伝票日付: " & txtDenYmd.Text.Trim)
            '-----------------------------------------------------------------
            ''SPREADから読み込みListに格納
            If (ReadSpdToList(strErrMsg) <> 0) Then
                'エラーフォーカス設定
                Exit Try
            End If

            '-----------------------------------------------------------------
            ''エラーチェック等
            If (ErrCheck_2(ctlFocus, intFocusRow, intFocusCol, strErrMsg) <> 0) Then
                Exit Try
            End If

            '-----------------------------------------------------------------
            ''ヘッダ部コントロールから更新用ストラクチャに格納(Structureへ格納)
            If (ReadHdControlsToStruct(strErrMsg) <> 0) Then
                Exit Try
            End If

            With m_clsMit
                If (.SetBdList_DenpyoZei(m_MitNew.TAX_PROC_FL,                 '証憑の税処理端数区分
                                         m_Toksk.TAX_HSU_FL,
                                         True,        '伝票でまとめて計算
                                         g_TotalByZeirit,
                                         m_MitNew,     '伝票ヘッダ部 (一発計算用)
                                         m_MitOld,     ''無視される
                                         strErrMsg) <> 0) Then
                    Exit Try
                End If

            End With


            '-----------------------------------------------------------------
            '確認メッセージを出す
            '------------------------------
            If (m_MitOld.DENHA_FL = 1 AndAlso
                m_MitOld.MIT_STATE <> genmMitState.Sittyu AndAlso
                m_Target.MIT_STATE = genmMitState.Sittyu) Then
                strMsg2 = strMsg2 & "伝票発行済みのデータを失注に変更しようとしています。" & vbCrLf
            End If

            '-----------
            If strMsg2 <> "" Then
                ' Adds a blank line between the warning text and the question.
                strMsg2 = strMsg2 & vbNewLine
            End If

            ' Without a warning, the update proceeds with no confirmation dialog.
            If (strMsg2 <> "") Then
                '追加更新 or 何かを持って行く
                If (MessageBox.Show(strMsg2 & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes) Then
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------
            '「速伝T」から訂正データの場合
            If chkSokuden_Mit.Checked = True Then
                m_nSokudenType = enmSokudenType.MitLst
            End If


            '-------------------------------------------------------------
            ''非同期Sub起動
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)  '登録更新日時生成
                'ストラクチャ格納後
            End With

            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()
            wkblnAfterAction = True

        Catch ex As Exception
            Dim methodInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & methodInfo.GetMethod().ReflectedType.ToString() & vbCrLf & methodInfo.GetMethod().Name

        Finally
            If (wkblnAfterAction = False) Then
                'aiFocusだけ有効にする
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = ctlFocus
                End With

                Call SubAfterKousinBtn()
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Deletes the loaded estimate. There is no spread read or check; it marks m_MitOld for
    ''' deletion and always asks for confirmation before starting bgwKousin.
    ''' </summary>
    Private Sub SubDataDelete()


        Dim strErrMsg As String = ""
        Dim strMsg2 As String = ""
        Dim ctlFocus As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1

        Dim wkblnAfterAction As Boolean = False

        Try
            '-----------------------------------------------------------------
            ''前処理
            m_nSokudenType = enmSokudenType.None
            Me.Enabled = False    ''消すとでなくなる？
            '-----------------------------------------------------------------

            ''操作ログ出力
            Call FK01_WriteOpeLog("削除",
                                    "見積No: " & txtMitNo.Text &
                                ", 得意先コード: " & txtTokskCd.Text &
                                ", 伝票日付: " & txtDenYmd.Text.Trim)

            '-----------------------------------------------------------------
            ''Listは起動時に全件保持
            m_MitOld.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
            '-------------------------------------------------------------
            '確認メッセージを出す
            '------------------------------
            If (m_MitOld.DENHA_FL = 1 AndAlso
                m_MitOld.MIT_STATE <> genmMitState.Sittyu) Then
                strMsg2 = strMsg2 & "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
            End If

            '-----------
            If strMsg2 <> "" Then
                strMsg2 = strMsg2 & vbNewLine
            End If

            '-----------
            If MessageBox.Show(strMsg2 & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            '-------------------------------------------------------------
            ''非同期Sub起動
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)  '登録更新日時生成
            End With

            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()
            wkblnAfterAction = True
        Catch ex As Exception
            Dim methodInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & methodInfo.GetMethod().ReflectedType.ToString() & vbCrLf & methodInfo.GetMethod().Name

        Finally
            If (wkblnAfterAction = False) Then
                'aiFocusだけ有効にする
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = ctlFocus
                End With

                Call SubAfterKousinBtn()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Copies the header controls and loaded master data into m_MitNew. It returns 0 when every
    ''' assignment finishes, or -255 with PO_ErrMsg set if an exception occurs.
    ''' </summary>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        Dim wkRetc As Integer = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------------
            ''更新中に変わらないヘッダ部項目はセット済み
            ''
            With m_MitNew
                .KAISYA_CD = gstrKaiCd
                .DEN_YMD = txtDenYmd.Text
                .MIT_STATE = m_Target.MIT_STATE
                .JYU_KAKUDO = txtJyuKakudo.Text
                .NOUNYUKIGEN_CD = txtNounyuKigenCd.Text
                .NOUNYUKIGEN_NM = txtNounyuKigenNm.Text
                .TORIHIKI_CD = txtTorihikiCd.Text
                .TORIHIKI_NM = txtTorihikiNm.Text
                .YUKOKIGEN_CD = txtYukoKigenCd.Text
                .YUKOKIGEN_NM = txtYukoKigenNm.Text
                .START_YMD = txtStartYmd.Text
                .HAIT_YMD = txtHaitYmd.Text

                ' A time box with no value stores an empty string rather than its display text.
                If txtHaitTime.Value.HasValue Then
                    .HAIT_TIME = txtHaitTime.Text
                Else
                    .HAIT_TIME = ""
                End If

                .TOKSK_CD = txtTokskCd.Text
                .TOKSK_NM1 = txtTokskNm1.Text
                .TOKSK_NM2 = txtTokskNm2.Text
                .GENBA_CD = txtGenbaCd.Text
                .GENBA_NM1 = txtGenbaNm1.Text
                .GENBA_NM2 = txtGenbaNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .TELNO = txtTelNo.Text
                .GOTANTOU = txtGotantou.Text
                .TOKSK_TNO = txtTokskTno.Text
                .TAX_PROC_FL = m_Target.TAX_PROC_FL
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .KENMEI = txtKenmei.Text
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM = txtTekiNm.Text
                .MEMO = m_Target.MEMO
                ' The issued flag follows the target state: Sittyu gives 1, every other state
                ' gives 0.
                If m_Target.MIT_STATE = genmMitState.Sittyu Then
                    .DENHA_FL = 1
                Else
                    .DENHA_FL = 0
                End If

                .INPMAN = gstrInpMan
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim
                .M32_KNG_HSU_FL = m_Toksk.KNG_HSU_FL 'ミヒアリングを追加
                .M32_TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .TOKSK_RM = m_Toksk.RM.Trim
                ' Remarks come from the labels, not from m_Tanto, so the saved text matches what
                ' is on screen.
                .TAN_RM = lblTanRm.Text  'フォーカス喪失でm_TantoのRM使用
                .JIGYOU_RM = lblJigyouRm.Text

                ' Add_2 takes the number from the text box, uses MDATA_NO 0 and fills the relay
                ' flag and counter. Edit_2 keeps the keys of the loaded m_MitOld. Any other mode
                ' leaves the keys and KousinSiji as they were.
                Select Case m_Mode
                    Case MyMode.Add_2
                        .MDATA_NO = 0 '仮登録ではない
                        .MIT_NO = txtMitNo.Text

                        .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
                        .M32_CNTER = m_Toksk.CNTER

                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                    Case MyMode.Edit_2
                        .MDATA_NO = m_MitOld.MDATA_NO
                        .MIT_NO = m_MitOld.MIT_NO

                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                End Select
            End With

            ' Reached only when all assignments succeed; otherwise -255 is returned.
            wkRetc = 0

        Catch ex As Exception
            Dim methodInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & methodInfo.GetMethod().ReflectedType.ToString() & vbCrLf & methodInfo.GetMethod().Name
        End Try

        Return wkRetc
    End Function


End Class
