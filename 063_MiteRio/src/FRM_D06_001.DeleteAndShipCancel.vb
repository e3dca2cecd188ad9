' Deletes an order slip or cancels its shipment, and copies the header controls into the order
' structure m_JyuNew. SubDataDelete and SubSyukkaTorikesi follow the same path. Each fetches the
' sales slips for the current order's JDATA_NO into m_DeleteUriDenLst and builds warning and error
' text with MakeWrnErrMsg_for_SyukkaTorikesi. Each then asks the user to confirm, fills m_BgKousin
' with the task type and server time, and starts bgwKousin, which does the update and the
' follow-up work. On any earlier exit, the Finally block stores an Err result in m_BgKousin and
' calls SubAfterKousinBtn directly. ReadHdControlsToStruct returns 0 on success and -255 on
' failure.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.IO
Imports VBReport.Viewer

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数"

#End Region

#Region "変数"

#End Region

#Region "コントロール"
#End Region

#Region "Sub"

    ''' <summary>データ削除</summary>
    Private Sub SubDataDelete()

        Dim strErrMsg As String = ""
        Dim iBuf As Integer

        Dim strMsg As String = ""

        Dim errCtl As Control = Nothing
        Dim foCol As Integer = -1
        ' errCtl, foCol and foRow are never reassigned in this method, so the error result in
        ' Finally always carries row -1, column -1 and no control.
        Dim foRow As Integer = -1

        'True になってたら後処理を行わないフラグ
        Dim blnKaikiFl As Boolean = False

        Try

            '付票即時起動フラグ OFF
            m_bLetSokudenSyukka = False
            m_bLetSokudenNhnSeq = False

            ' The operation is logged before any check or confirmation, so a delete the user later
            ' declines is still logged.
            Call FK01_WriteOpeLog("削除", "受注No: " & txtJyuNo.Text & ", 得意先コード: " _
                                          & txtTokskCd.Text & ", 開始日: " & txtStartYmd.Text.Trim())

            'SQL WHERE（条件）を組み立てる
            With g_clsUri.m_Joken
                .Initialize()
                ' Setting the from and to bounds to the same JDATA_NO limits the query to the one
                ' order on screen.
                .JDataNo_Fr = m_JyuNew.JDATA_NO
                .JDataNo_To = m_JyuNew.JDATA_NO
            End With

            'データ１行取得関数 をコールする
            iBuf = g_clsUri.GetDenpyoLst(m_DeleteUriDenLst, strErrMsg, False)

            ' Only codes 0 (rows found) and 15 (no rows) go on. Any other code leaves the Select,
            ' and Finally reports it as an error using the message GetDenpyoLst put in strErrMsg.
            Select Case iBuf

                Case 0, 15
                    '0   --> 相当件数
                    '15  --> データ無し

                    iBuf = MakeWrnErrMsg_for_SyukkaTorikesi(m_DeleteUriDenLst, _
                                            m_sSyukkaTorikesiWrnMsg, m_sSyukkaTorikesiErrMsg, _
                                            m_blnKakuteiFl, strErrMsg)
                    ' A nonzero result leaves here, and Finally turns strErrMsg into the Err
                    ' result.
                    If iBuf <> 0 Then Exit Sub

                    If (m_sSyukkaTorikesiWrnMsg.Trim <> "") Then
                        strMsg &= vbCrLf & m_sSyukkaTorikesiWrnMsg & vbCrLf
                    End If
                    ' The blank separator is added only when warning text exists, so without
                    ' warnings the dialog starts directly with the question.
                    If strMsg <> "" Then strMsg &= vbCrLf

                    ' When the flag is set, the collected warning text becomes the error message
                    ' and the delete stops before any dialog is shown.
                    If m_blnKakuteiFl Then
                        strErrMsg = strMsg
                        Exit Sub
                    End If
                    ' A slip already issued (DENHA_FL = 1) and existing related slips only add
                    ' warnings; the user can still confirm the delete.
                    If m_JyuOld.DENHA_FL = 1 Then
                        strMsg &= vbCrLf & "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
                    End If

                    If m_KanrenExist.Syukka OrElse m_KanrenExist.HtuHdBd OrElse _
                       m_KanrenExist.UriHdBd OrElse m_KanrenExist.SirHdBd OrElse m_KanrenExist.NskHdBd Then

                        strMsg &= vbCrLf & "この受注伝票は出荷済み、または紐付く伝票（発注or売上or仕入）があるため、通常は削除すべきではありません。" & vbCrLf
                    End If

                    ' Button2 (No) is the default, and any answer other than Yes exits. Finally
                    ' then reports an Err result whose message is still empty unless an earlier
                    ' call set it.
                    If MessageBox.Show( _
                        strMsg & "この伝票を削除してもよろしいですか？" & vbCrLf & _
                        "（出荷済みの場合、出荷データ、売上データも全て削除されます）", _
                        C_GAMEN_NAME, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then

                        'いいえ
                        Exit Sub
                    End If

                    'バックグラウンドの　引継用  DB更新情報構造体 に引数をセットする
                    With m_BgKousin
                        .Initialize()
                        .TaskType = bgKousinType.DataDelete
                        ' The maintenance timestamp is read from the server before the worker
                        ' starts, so the background task uses the server clock, not the client
                        ' clock.
                        .MntYmd = gcnnMain.GetSvrTime(False)
                    End With

                    '別スレッドで処理を開始し、 実際の処理は Sub内 で行う
                    m_BgKick_WithWait.Initialize()
                    ' If the worker is already busy, RunWorkerAsync throws
                    ' InvalidOperationException. Because blnKaikiFl is set only after this call,
                    ' that failure goes through Catch into the Err path in Finally.
                    Me.bgwKousin.RunWorkerAsync()

                    '後処理は行わず、RunWorkerAsync処理（タスク）内で行う
                    blnKaikiFl = True

                    Exit Sub

            End Select


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class name
            ' and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & st.GetMethod().ReflectedType.ToString() _
                         & vbCrLf & st.GetMethod().Name

        Finally

            ' Finally runs on every exit, including each Exit Sub above. Every path that did not
            ' hand off to the worker therefore ends here. Initialize clears the earlier fields
            ' (for example MntYmd) before the Err result is written.
            If blnKaikiFl = False Then

                '途中で抜けない場合

                'htyp DB更新 に基本情報を格納する
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = foRow
                    .FocusCol = foCol
                    .FocusCtl = errCtl
                End With

                '後処理
                SubAfterKousinBtn()
            End If

        End Try


    End Sub

    ''' <summary>出荷取消</summary>
    Private Sub SubSyukkaTorikesi()

        Dim strErrMsg As String = ""
        Dim iBuf As Integer

        Dim strMsg As String = ""

        Dim errCtl As Control = Nothing
        Dim foCol As Integer = -1
        Dim foRow As Integer = -1

        'True になってたら後処理を行わないフラグ
        Dim blnKaikiFl As Boolean = False

        Try

            Call FK01_GetUnyoInfoComm(strErrMsg)

            '付票即時起動フラグ OFF
            m_bLetSokudenSyukka = False
            m_bLetSokudenNhnSeq = False

            ' An enabled F5 button is treated as a sign of unsaved edits, so the user is warned
            ' that they will be discarded.
            If btnF5.Enabled = True Then
                strMsg &= vbCrLf & "未登録の内容は破棄されます。登録の必要がある場合は先に伝票を更新してください"
            End If

            Dim clsHenk As New CLS_D13_Henk(gcnnMain)

            'ADD 2013/12/29 ------------------------------------------------------------------START
            'まず在庫による返却があったかどうかを確認する

            Dim lst As New List(Of CLS_D13_Henk.gtypHenkyak)

            'SQL WHERE（条件）を組み立てる
            With clsHenk.m_Joken
                .Initialize()
                .JDataNo_Fr = m_JyuNew.JDATA_NO
                .JDataNo_To = m_JyuNew.JDATA_NO
            End With

            'データ１行取得関数 をコールする
            iBuf = clsHenk.GetDenpyoLst(lst, strErrMsg)

            Select Case iBuf
                ' Code 0 means return records exist for this order. Cancellation cannot undo them,
                ' so it is refused with a fixed message.
                Case 0
                    '0 --> 相当件数

                    '在庫による返却があった場合、出荷取消不可のメッセージを表示する。返却は取消処理では打ち消せないため。

                    strErrMsg = "返却済の明細が含まれるため、出荷取消ができません。"

                    Exit Sub

                ' Code 15 (no return records) is the only result that lets the cancellation
                ' continue; any other code exits with the message from GetDenpyoLst.
                Case 15
                    '情報無し　は、正常処理

                Case Else
                    Exit Sub

            End Select
            'ADD 2013/12/29 ------------------------------------------------------------------E N D

            Me.Enabled = False

            'SQL WHERE（条件）を組み立てる
            With g_clsUri.m_Joken
                .Initialize()
                .JDataNo_Fr = m_JyuNew.JDATA_NO
                .JDataNo_To = m_JyuNew.JDATA_NO
            End With

            'データ１行取得関数 をコールする
            iBuf = g_clsUri.GetDenpyoLst(m_DeleteUriDenLst, strErrMsg, False)
            Select Case iBuf

                Case 0, 15
                    '0   --> 相当件数
                    '15  --> データ無し

                    iBuf = MakeWrnErrMsg_for_SyukkaTorikesi(m_DeleteUriDenLst, _
                                            m_sSyukkaTorikesiWrnMsg, m_sSyukkaTorikesiErrMsg, _
                                            m_blnKakuteiFl, strErrMsg)
                    If iBuf <> 0 Then Exit Sub

                    If (m_sSyukkaTorikesiWrnMsg.Trim <> "") Then
                        strMsg &= vbCrLf & m_sSyukkaTorikesiWrnMsg & vbCrLf
                    End If
                    If strMsg <> "" Then strMsg &= vbCrLf

                    ' Unlike the delete path, the error text built by
                    ' MakeWrnErrMsg_for_SyukkaTorikesi is reported here, not the warning text.
                    If m_blnKakuteiFl Then

                        '7.自動消費税仕訳があった場合は出荷取消NG
                        'パターン1：仮リース返却に伴う自動消費税仕訳あり（在庫管理）
                        'パターン2：引渡しに伴う自動消費税仕訳あり（自社物件管理）
                        'パターン3：売上に伴う自動消費税仕訳あり
                        'パターン4：仕入の消費税分売上に伴う自動消費税仕訳あり

                        strErrMsg = m_sSyukkaTorikesiErrMsg

                        Exit Sub

                    End If

                    ' As in the delete, No is the default button; any answer other than Yes leaves
                    ' through Finally with an Err result.
                    If MessageBox.Show( _
                        strMsg & "出荷取消処理を行いますか？", C_GAMEN_NAME, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then

                        'いいえ
                        Exit Sub
                    End If

                    'バックグラウンドの　引継用  DB更新情報構造体 に引数をセットする
                    With m_BgKousin
                        .Initialize()
                        .TaskType = bgKousinType.SyukkaTorikesi
                        .MntYmd = gcnnMain.GetSvrTime(False)
                    End With

                    '別スレッドで処理を開始し、 実際の処理は Sub内 で行う
                    m_BgKick_WithWait.Initialize()
                    ' The flag is set after the worker starts, so a failed start is still reported
                    ' through Finally.
                    Me.bgwKousin.RunWorkerAsync()

                    '後処理は行わず、RunWorkerAsync処理（タスク）内で行う
                    blnKaikiFl = True

                    Exit Sub

            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & st.GetMethod().ReflectedType.ToString() _
                         & vbCrLf & st.GetMethod().Name

        Finally

            ' Reached on every exit that did not start the worker, for example on a refusal, a
            ' query failure, a decline or an exception.
            If blnKaikiFl = False Then

                '途中で抜けない場合

                'htyp DB更新 に基本情報を格納する
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.SyukkaTorikesi
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = foRow
                    .FocusCol = foCol
                    .FocusCtl = errCtl
                End With

                '後処理
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    ''' <summary>ヘッダー部分の画面内容をメモリ内のStructureに反映する</summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the return value for the GoTo exit and for exceptions; only full completion
        ' sets 0.
        Dim iRtn As Integer = -255

        Try
            ' Cleared first so a caller sees an empty message on success. A nonzero settlement
            ' result other than -100 also returns -255 with an empty message.
            PO_ErrMsg = ""

            Dim iBuf As Integer

            With m_JyuNew

                .KAISYA_CD = gstrKaiCd

                'm_Mode は Add_1 ないことの方が多い
                'あと Add（同時複写でもない）時点では MDATA_NO がないことがある
                .MDATA_NO = m_Target.MDATA_NO

                .MIT_NO = Me.txtMitNo.Text
                .JYU_NO = Me.txtJyuNo.Text

                'INSERT 2011/06/06 (受注エラーの取消組み込み・START）
                iBuf = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)

                If iBuf <> 0 Then
                    If iBuf = -100 Then
                        'コード未設定エラー
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "受注日に入力することはできません。"
                    End If
                    GoTo ExitRtn
                End If
                'INSERT 2011/06/06 (受注エラーの取消組み込み・E N D)

                .DEN_YMD = Me.txtDenYmd.Text

                .START_YMD = Me.txtStartYmd.Text

                .HAIT_YMD = Me.txtHaitYmd.Text
                'Mod 2018/11/16 <Na055>受注入力.受注時間入力 ------------------------------------->
                If Me.txtHaitTime.Value.HasValue Then
                    ' Checking Value.HasValue instead of Text keeps an empty or incomplete time
                    ' field from being stored; in that case HAIT_TIME is an empty string.
                    .HAIT_TIME = Me.txtHaitTime.Text
                Else
                    .HAIT_TIME = ""
                End If
                'Mod 2018/11/16 <Na055>受注入力.受注時間入力 -------------------------------------<

                'Mod 2018/07/05 <HN017>出荷時に売上区分を7から4にするとエラーになる対応 --------------R
                If Me.radSimeYmdFirst_UriKijun.Checked Then

                    ' With the sales-based option, SIME_YMD_FIRST is blanked; with the specified
                    ' option, the closing date comes from txtSimeYmd through Com06_DDto99.
                    .SIME_YMD_FL = FKDef.genmSimeYmdFl.Uri
                    .SIME_YMD_FIRST = ""

                Else

                    .SIME_YMD_FL = FKDef.genmSimeYmdFl.Sitei
                    .SIME_YMD_FIRST = Com06_DDto99(txtSimeYmd.Text)

                End If
                'Mod 2018/07/05 <HN017>出荷時に売上区分を7から4にするとエラーになる対応 --------------

                .TOKSK_TNO = Me.txtTokskTno.Text
                .TOKSK_CD = Me.txtTokskCd.Text

                .TOKSK_NM1 = Me.txtTokskNm1.Text
                .TOKSK_NM2 = Me.txtTokskNm2.Text

                .GENBA_CD = Me.txtGenbaCd.Text
                .GENBA_NM1 = Me.txtGenbaNm1.Text
                .GENBA_NM2 = Me.txtGenbaNm2.Text

                .GOTANTOU_CD = Me.txtGotantouCd.Text
                .GOTANTOU = Me.txtGotantou.Text

                .GENKAKE_FL = Me.m_Target.GENKAKE_FL

                ' The closing type is read from the selected item's Tag. If nothing is selected
                ' this line throws, and Catch returns -255.
                .SIME_TYPE = Me.cboSimeType.SelectedItem.Tag

                .TAX_PROC_FL = Me.m_Target.TAX_PROC_FL

                .TAN_CD = Me.txtTanCd.Text
                '******************************
                '担当者コードから取得するもの以外
                '******************************
                .BUKA_CD = Me.m_Tanto.BUKA_CD
                .JIGYOU_CD = Me.m_Tanto.JIGYOU_CD

                .UNSO_TAN_CD = Me.txtUnsoTanCd.Text

                .KENMEI = Me.txtKenmei.Text

                '郵便番号、住所、電話番号、敬称コード、敬称の5つ
                .POST_NO = Me.txtPostNo.Text
                .ADR1 = Me.txtAdr1.Text
                .ADR2 = Me.txtAdr2.Text
                .TELNO = Me.txtTelNo.Text
                'GOTANTOU_CD, GOTANTOU
                'は上に記載済み
                '敬称Ｃ ＝ 敬称(コード)
                '敬称Ａ ＝ 敬称
                .TEKI_CD = Me.txtTekiCd.Text
                .TEKI_NM = Me.txtTekiNm.Text

                .MEMO = Me.m_Target.MEMO

                'ADD 2021/01/04 ------------------------------------------------------Start
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso Me.chkDenchoUpload.Checked = True Then
                    ' With the web report option on and upload checked, only the file name is kept
                    ' (a label text of "C:\doc\a.pdf" becomes "a.pdf"); otherwise the full trimmed
                    ' text is stored.
                    .FILE_PATH = System.IO.Path.GetFileName(Me.lblFilePath.Text.Trim)
                Else
                    .FILE_PATH = Me.lblFilePath.Text.Trim
                End If
                'ADD 2021/01/04 ------------------------------------------------------End

                .INPMAN = FK01.gstrInpMan
                ' The issued flag is always reset to 0 when the header is re-read, whatever
                ' m_JyuOld holds.
                .DENHA_FL = 0
                '******************************
                'M32
                '******************************

                '担当者
                .M32_TAN_CD = g_Toksk.EIG_TNT_CD.Trim

                '端数処理単位						int		値

                .M32_KNG_HSU_FL = g_Toksk.KNG_HSU_FL
                .M32_TAX_HSU_FL = g_Toksk.TAX_HSU_FL

                .TOKSK_RM = g_Toksk.RM.Trim

                .TAN_RM = Me.lblTanRm.Text
                .JIGYOU_RM = Me.lblJigyouRm.Text
            End With

            ' Only Add_2 and Edit_2 set the key and update instruction. In any other mode JDATA_NO
            ' and KousinSiji keep their previous values in m_JyuNew.
            Select Case m_Mode
                Case MyMode.Add_2
                    With m_JyuNew
                        ' A new order starts with JDATA_NO 0 and takes the customer's CNTER for
                        ' M32_CNTER; an edit keeps the existing JDATA_NO from m_JyuOld.
                        .JDATA_NO = 0

                        .M32_CNTER = g_Toksk.CNTER

                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                    End With

                Case MyMode.Edit_2
                    With m_JyuNew
                        .JDATA_NO = m_JyuOld.JDATA_NO
                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd
                    End With

            End Select

            iRtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & st.GetMethod().ReflectedType.ToString() _
                         & vbCrLf & st.GetMethod().Name
        End Try

ExitRtn:

        ' Both the normal path and the GoTo path end here, so the function always returns iRtn.
        ReadHdControlsToStruct = iRtn

    End Function

#End Region


End Class
