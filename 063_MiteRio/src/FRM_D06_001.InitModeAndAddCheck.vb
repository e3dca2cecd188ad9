' Handles three steps of this entry form: stepping back from second-stage modes to first-stage
' modes, resetting per-entry working state, and validating the header before a new order is
' started. SubModeInit picks the target mode and focus control, and may replay an F4 key on
' txtJyuNo so the existence check runs again by itself. HensuuClear_On_DataInput re-enables input
' panels, empties the grid and working structures, and reloads the slip-type list. ErrCheck_Add_1
' resolves the customer either from the header or from a quote, checks it can be used, and fills
' m_Target and m_JyuNew for the entry that follows.
Imports MiteRio.define

Imports msHaishin
Imports System.Math
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Events
Imports System.Reflection
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Steps from a second-stage mode back to its matching first stage. Focus is always applied in
    ''' the Finally block, so it also runs after the user declines the confirmation and Exit Sub
    ''' leaves early.
    ''' </summary>
    Private Sub SubModeInit()
        Dim strMsg As String = ""
        Dim Ctl As Control = Nothing

        Try
            Select Case m_Mode
                '＊＊＊新規追加：編集内容クリア＊＊＊
                Case MyMode.Add_2
                    ' The discard confirmation is asked only while btnF5 is enabled; otherwise the
                    ' mode changes without asking.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    ' The mode is switched before the focus target is chosen, so the control
                    ' picked below is focused only after SubChangeMode has run.
                    SubChangeMode(MyMode.Add_1)

                    ' With manual numbering the order number box is the first entry point; any
                    ' other numbering method starts at the quote number box.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Ctl = txtJyuNo
                    Else
                        Ctl = txtMitNo
                    End If

                    '＊＊＊修正＊＊＊
                Case MyMode.Edit_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Edit_1)
                    Ctl = txtJyuNo

                    '処理自動再開時は、自動で存在チェックを行うよう指示する
                    If m_bAutoDenpyoBox Then
                        ' The F4 key event is built by hand so the existence check in
                        ' txtJyuNo_KeyDown runs as if the user had pressed F4, after the form is
                        ' back in Edit_1.
                        Me.txtJyuNo_KeyDown(Me.txtJyuNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

                ' Unlike Add_2 and Edit_2, leaving Delete_2 asks for no confirmation.
                Case MyMode.Delete_2
                    SubChangeMode(MyMode.Delete_1)
                    Ctl = txtJyuNo

                    '処理自動再開時は、自動で存在チェックを行うよう指示する
                    If m_bAutoDenpyoBox Then
                        Me.txtJyuNo_KeyDown(Me.txtJyuNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

            End Select
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Ctl stays Nothing when the user declined or an exception occurred before it was
                ' set; focus then falls back to SetFocusToNextControl on pnlHd.
                If Ctl IsNot Nothing AndAlso Ctl.Enabled = True Then
                    Ctl.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If

                ' Errors while focusing are swallowed so that a collected message is still shown
                ' below.
                Ctl = Nothing
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '*********************************************************************************
    '機能：入力中にのみクリアする変数をクリアする
    '
    '引数：なし
    '
    '戻値：なし
    '*********************************************************************************
    Private Sub HensuuClear_On_DataInput()
        ' Resets only the state that belongs to one slip in progress. Per the note below, the
        ' order of clearing matters, so new items should go after the ones they depend on.
        Dim strMsg As String = ""

        Try
            Dim iRtn As Integer

            ' Header, tax total, cancel-shipment button and pnlSokuden are re-enabled here because
            ' earlier steps may have disabled them.
            SetChildCtrlEnabled(Me.pnlHd, True)
            Me.txtZeiSum.Enabled = True
            Me.btnSyukkaTorikesi.Enabled = True

            SetChildCtrlEnabled(Me.pnlSokuden, True)

            '変更フラグを初期化
            InitChildCtrlModified(Me.pnlKey, Me.pnlHd, Me.pnlBd_Total)

            '※気を付けること
            'クリアの順番によってはエラーが発生するので、依存関係の高いものから下へ記載する

            '＊＊＊作業中変数＊＊＊

            '現在セル位置
            m_curRow = -1
            ' Row and column of -1 mean no grid cell is current.
            m_curCol = -1

            '現在のエディタコントロール
            If m_curEditor IsNot Nothing Then
                ' The floating editor is hidden before its reference is dropped; otherwise it
                ' could stay visible with nothing tracking it.
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            'スプレッドシート

            Me.spd1_Main.RowCount = 0

            '
            '画面の処理状態
            '
            m_GamenKyoka.Initialize()

            '
            '画面制御用変数
            '
            Me.m_JyuNew.Initialize()

            ' Tax lines, totals per tax rate and the list of sales slips to delete are emptied so
            ' nothing carries over from the previous slip.
            m_TaxLineOldData.Clear()

            m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()
            m_DeleteUriDenLst.Clear()

            m_sSyukkaTorikesiErrMsg = ""
            m_sSyukkaTorikesiWrnMsg = ""

            '売上確定しているかのフラグを初期化
            m_blnKakuteiFl = False

            'フラグクリア
            m_KanrenExist.Initialize()
            m_MeisaiExist.Initialize()

            ' Copy-add mode is turned off for each new entry.
            m_bCopyAddExMode = False

            ' The four flags for the start and delivery dates are all reset together so that no
            ' date lock or confirmation survives.
            m_SeqKakuteiFl_StartYmd = False
            m_SeqKakuteiFl_HaitYmd = False
            m_ReadingInpLock_HaitYmd = False
            m_ReadingInpLock_StartYmd = False
            'ヘッダ入力欄の設定
            '伝区

            iRtn = FK07.FK07_SetDenkuLst("4" _
                                        , m_DenkuJyuAll _
                                        , Nothing _
                                        , strMsg _
                                        , 1 _
                                        , "" _
                                        , False _
                                        )

            ' A return of 15 is replaced with a system-error text about missing slip-type master
            ' data; any other nonzero code keeps whatever message FK07_SetDenkuLst put into
            ' strMsg.
            If iRtn <> 0 Then
                If iRtn = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & _
                             "（伝区マスタのデータが不足しています。）"
                End If
            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '*********************************************************************************
    '機能：新規追加動作（売上自動計上機能なし）時チェック
    '
    '引数：PO_FocusCtl  =エラー時にフォーカスを移す対象のコントロール位置情報
    '      PO_ErrMsg    =エラーメッセージ
    '
    '戻り値： = 0  :成功
    '         <> 0 :エラー
    '*********************************************************************************
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As System.Windows.Forms.Control _
                                        , ByRef PO_ErrMsg As String _
                                        ) _
                                     As Integer
        Dim rc As Integer = -255
        Dim iRtn As Integer
        Dim JyuLst1 As New List(Of CLS_D06_Jyu.gtypJyuHd)
        Dim stMit As CLS_D01_Mit.gtypMitHd = Nothing
        stMit = New CLS_D01_Mit.gtypMitHd
        Try
            ' Outputs are cleared first so that a caller sees Nothing and no message when the
            ' check succeeds.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '運用制御モジュールに記録されている入力者、入力日時、処理日、発生No、
            '登録機能名称、入力事業所、入力部門を基に
            '運用制御マスタを更新し、運用制御マスタから最新の情報を読み込む

            FK01_GetUnyoInfoComm(PO_ErrMsg)
            ' A message from refreshing the operation info ends the check with no focus target.
            If PO_ErrMsg <> "" Then GoTo ErrCheck_Add_1_Err

            '＊必須入力チェック＊

            '（手入力受注No採番時）受注No
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If Me.txtJyuNo.Text = "" Then
                    PO_FocusCtl = Me.txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    GoTo ErrCheck_Add_1_Err
                End If
                ' From and To are both set to the typed number, so the search matches only that
                ' exact order number.
                With g_clsJyu.m_Joken
                    .Initialize()
                    .JyuNo_Fr = Me.txtJyuNo.Text
                    .JyuNo_To = Me.txtJyuNo.Text
                End With
                iRtn = g_clsJyu.GetDenpyoLst(JyuLst1 _
                                             , PO_ErrMsg _
                                             , True _
                                             )
                ' Return 0 means the number already exists; the question defaults to No, and only
                ' an explicit Yes lets the add continue with a duplicate number.
                Select Case iRtn
                    Case 0 '受注が存在した
                        If MessageBox.Show("入力された受注Noは既に存在していますが、" _
                                            & vbCrLf _
                                            & "この受注Noで新規伝票の作成を続行しますか？" _
                                            , C_GAMEN_NAME _
                                            , MessageBoxButtons.YesNo _
                                            , MessageBoxIcon.Question _
                                            , MessageBoxDefaultButton.Button2 _
                                            ) <> Windows.Forms.DialogResult.Yes _
                            Then
                            PO_FocusCtl = Me.txtJyuNo
                            GoTo ErrCheck_Add_1_Err
                        End If
                    Case 15 '受注が存在しない
                        '処理無し
                    Case Else '上記以外
                        ' Any other return code fails with the message GetDenpyoLst put into
                        ' PO_ErrMsg.
                        GoTo ErrCheck_Add_1_Err
                End Select
            End If
            ' When m_Target.MDATA_NO is zero the customer comes from the header box; otherwise the
            ' quote with that number is loaded and its customer is used.
            If m_Target.MDATA_NO = 0 Then
                ' （得意先が必須の時）得意先コード
                If Me.txtTokskCd.Text = "" Then
                    PO_FocusCtl = Me.txtTokskCd
                    PO_ErrMsg = "得意先コードを入力して下さい。"
                    GoTo ErrCheck_Add_1_Err
                End If

                ' In both branches g_Toksk is read after GetTokskStruct returns, so a failed
                ' lookup must stop the check here.
                iRtn = GetTokskStruct(Me.txtTokskCd.Text _
                                      , MstDef.defFindSiyoKbn.All _
                                      )
                If iRtn <> 0 Then
                    PO_FocusCtl = Me.txtTokskCd
                    If iRtn = 15 Then
                        PO_ErrMsg = "入力された得意先コードは存在しません。"
                    End If
                    GoTo ErrCheck_Add_1_Err
                End If
            Else
                iRtn = m_clsMit.GetOneDenpyo(m_Target.MDATA_NO _
                                            , stMit _
                                            , PO_ErrMsg _
                                            , False _
                                            )
                Select Case iRtn
                    Case 0
                        '処理無し
                    Case 15 '見積伝票が存在しない
                        PO_FocusCtl = Me.txtMitNo
                        If iRtn = 15 Then
                            PO_ErrMsg = "入力された見積Noは存在しません。"
                        End If
                        GoTo ErrCheck_Add_1_Err
                    Case Else '上記以外の場合
                        PO_FocusCtl = Me.txtMitNo
                        GoTo ErrCheck_Add_1_Err
                End Select
                ' 見積状況のチェック
                If stMit.MIT_STATE <> FKDef.genmMitState.Mitumori Then
                    PO_FocusCtl = Me.txtMitNo
                    PO_ErrMsg = "入力された見積Noは状況が「見積」になっていません。"
                    GoTo ErrCheck_Add_1_Err
                End If
                ' The quote's customer code is looked up again; a missing customer is reported as
                ' a system error that names the code.
                iRtn = GetTokskStruct(stMit.TOKSK_CD, MstDef.defFindSiyoKbn.All)
                If iRtn <> 0 Then
                    PO_FocusCtl = Me.txtTokskCd
                    If iRtn = 15 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                    "指定見積伝票の得意先コード（" _
                                    & stMit.TOKSK_CD _
                                    & "）が得意先マスタから削除されているため、" _
                                    & vbCrLf _
                                    & "処理を続行できません"
                    End If
                    GoTo ErrCheck_Add_1_Err
                End If
            End If

            With g_Toksk
                ' The trimmed code is written back and Modified is cleared, so this write does not
                ' count as a user edit.
                Me.txtTokskCd.Text = .CD.Trim
                Me.txtTokskCd.Modified = False
            End With

            '使用区分のチェック
            If g_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                ' A customer whose SIYO_KBN is anything but SiyoOn is refused, even if the lookup
                ' found it.
                PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に" & _
                            "設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                            "得意先登録で使用区分の設定を変更して下さい。"
                GoTo ErrCheck_Add_1_Err
            End If

            ' Done after the customer is settled so that the closing-day label reflects g_Toksk.
            Call Hyoji_LabelSimeBi()

            'ログイン担当者事業所ー（指定得意先）事業所  
            If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
               AndAlso gstrInpJigyou.Trim <> "" _
               AndAlso g_Toksk.JIGYOU_CD.Trim <> "" _
               AndAlso gstrInpJigyou.Trim <> g_Toksk.JIGYOU_CD.Trim _
               Then
                ' The office check applies only when the user's role is not OtherJigyoOK and both
                ' office codes are non-blank; for example offices "01" and "02" are refused.
                PO_FocusCtl = Me.txtTokskCd
                PO_ErrMsg = "指定された得意先は、ログイン担当者とは" _
                            & "別の事業所のため、指定できません。"
                GoTo ErrCheck_Add_1_Err
            End If

            '（得意先が必須の時）掛売現売フラグＯＫ
            With m_Target
                ' With SeiqSoto tax handling, a customer flagged Cash is forced to Kake; for
                ' example SeiqSoto plus Cash gives Kake, while any other tax handling copies the
                ' customer's flag unchanged.
                If .TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                    If g_Toksk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                        .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                    Else
                        .GENKAKE_FL = g_Toksk.GENKAKE_FL
                    End If
                Else
                    .GENKAKE_FL = g_Toksk.GENKAKE_FL
                End If
            End With

            ' The closing date basis is set to Uri for every new entry.
            m_Target.SIME_YMD_FL = FKDef.genmSimeYmdFl.Uri

            If m_Target.MDATA_NO <> 0 Then
                ' Order data is built from the quote only in the quote path; on failure focus goes
                ' back to the quote number.
                iRtn = MakeJyuData_From_MitData(stMit _
                                              , Me.m_JyuNew _
                                              , PO_ErrMsg _
                                              )
                If iRtn <> 0 Then
                    PO_FocusCtl = Me.txtMitNo
                    GoTo ErrCheck_Add_1_Err
                End If
            End If


            ' Reached only after every check above has passed.
            rc = 0

        Catch ex As Exception
            ' An exception becomes the error message, and focus is left as set before it.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            GoTo ErrCheck_Add_1_Err
        End Try

ErrCheck_Add_1_Err:
        Return rc
    End Function

End Class
