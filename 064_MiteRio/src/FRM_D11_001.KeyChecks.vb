' Runs the entry checks for the sales-slip form before a slip is created, edited or deleted, and
' loads an existing slip into the screen. ErrCheck_Add_1 checks the slip number (under one
' numbering method) and the customer code, then sets m_Target's payment flag. ErrCheck_Edit_1
' reads the slip by m_Target.DATA_NO into m_UriOld, copies it to m_UriNew, fills the header
' controls and looks up the customer and site records. It then clears flags in m_GamenKyoka so the
' slip is shown but cannot be changed or deleted. Both return 0 on success and -255 otherwise,
' with PO_FocusCtl and PO_ErrMsg telling the caller which control to focus and what to report.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Calendar
Imports GrapeCity.Win.Buttons
Imports FarPoint.Win.Spread
Imports VBReport.Common

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Checks the header of a new slip in order: shared login message, slip number, customer
    ''' existence, customer use flag, and the customer's office against the login office. The first
    ''' failure exits with the default -255. PO_ErrMsg is empty when the user declines to reuse an
    ''' existing number. On success it also sets m_Target.GENKAKE_FL and resets the reference dates,
    ''' so callers should run it before building the slip body.
    ''' </summary>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer

        ' Preset to the failure code so every early Exit Function below returns -255; only the
        ' final assignment turns it into 0.
        ErrCheck_Add_1 = -255
        Dim iRtn As Integer
        Dim lstHd As New List(Of CLS_D11_Uri.gtypUriHd)
        Try

            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '------------------------------------------------------------------------
            '【チェック(1)】ログイン連絡用メッセージの受取り
            '------------------------------------------------------------------------
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)
            ' A non-empty message from the shared login routine stops the check before any field
            ' is validated, with no control to focus.
            If PO_ErrMsg <> "" Then Exit Function

            ' The slip-number checks run only when m_Saiban.SAIBANHOU equals
            ' genmSaibanHou.Nyuryoku; under any other numbering method the number is not checked
            ' here.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                '------------------------------------------------------------------------
                '【チェック(2-1)】伝票Noが未入力
                '------------------------------------------------------------------------
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If
                ' The number genmDenMishou is reserved for the system's own tax slip, so a user
                ' may not type it. CInt needs numeric text here, because the blank case has
                ' already returned.
                If CInt(txtDenNo.Text) = genmDenMishou Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                                "他の番号を入力して下さい。"
                    Exit Function
                End If
                '------------------------------------------------------------------------
                '【チェック(2-2)】入力された伝票Noの存在チェック
                '------------------------------------------------------------------------
                With m_clsUri.m_Joken
                    ' The shared search condition is cleared first so leftovers from an earlier
                    ' search cannot narrow the lookup. Setting the same value as both From and To
                    ' searches for exactly one slip number.
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text : .DenNo_To = txtDenNo.Text
                End With
                iRtn = m_clsUri.GetDenpyoLst(lstHd, PO_ErrMsg, True)
                ' Return code 0 means a slip with this number was found, and 15 means none was
                ' found. Any other code exits with whatever message GetDenpyoLst left in
                ' PO_ErrMsg.
                Select Case iRtn
                    Case 0
                        ' Reusing an existing number is allowed, but only after an explicit Yes.
                        ' The default button is No, so pressing Enter cancels and focus goes back
                        ' to the slip number.
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                           "この伝票Noで新規伝票の作成を続行しますか？", _
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            PO_FocusCtl = Me.txtDenNo
                            Exit Function
                        End If

                    Case 15
                        '◆入力された伝票Noは存在しない・・・問題なし

                    Case Else
                        Exit Function
                End Select
            End If

            '------------------------------------------------------------------------
            '【チェック(3-1)】必須項目（得意先）が未入力
            '------------------------------------------------------------------------
            If Me.txtTokskCd.Text = "" Then
                PO_FocusCtl = Me.txtTokskCd
                PO_ErrMsg = "得意先コードを入力して下さい。"
                Exit Function
            End If

            '------------------------------------------------------------------------
            '【チェック(3-2)】入力された得意先の存在チェック
            '------------------------------------------------------------------------
            iRtn = GetTokskStruct(Me.txtTokskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn)
            ' Code 15 means the customer is not in the master. For other non-zero codes the
            ' message from this call is kept as it is, and the focus still moves to the customer
            ' code.
            If iRtn <> 0 Then
                PO_FocusCtl = Me.txtTokskCd
                If iRtn = 15 Then
                    PO_ErrMsg = "入力された得意先コードは存在しません。"
                End If
                Exit Function
            Else
                ' Replaces the typed text with the trimmed master code and clears Modified, so the
                ' control does not report this rewrite as a user edit.
                Me.txtTokskCd.Text = m_Toksk.CD.Trim : Me.txtTokskCd.Modified = False
                If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                    PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                                "得意先登録で使用区分の設定を変更して下さい。"
                    Exit Function
                End If
                ' Called only after GetTokskStruct succeeded, because the closing-day label is
                ' drawn from the customer record just loaded.
                Hyoji_LabelSimeBi()
                '<<予約業務対応>>
                '他事業所の得意先指定チェック
                If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
                    AndAlso FK01.gstrInpJigyou.Trim <> "" _
                    AndAlso m_Toksk.JIGYOU_CD.Trim <> "" _
                    AndAlso FK01.gstrInpJigyou.Trim <> m_Toksk.JIGYOU_CD.Trim Then
                    ' Blocked only when the login lacks genmYaku.OtherJigyoOK and both office
                    ' codes are non-blank and differ. Example: login office "01" and customer
                    ' office "02" is rejected, while a customer with a blank office is accepted.
                    PO_FocusCtl = Me.txtTokskCd
                    PO_ErrMsg = "指定された得意先は、ログイン担当者とは別の事業所のため、指定できません。"
                    Exit Function
                End If

            End If
            With m_Target
                ' Under the SeiqSoto tax method a cash customer is forced to Kake; every other
                ' customer, and every other tax method, copies the customer's own flag. Example:
                ' TAX_PROC_FL = SeiqSoto with GENKAKE_FL = Cash gives Kake.
                If .TAX_PROC_FL = genmTaxProcFl.SeiqSoto Then
                    If m_Toksk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                        .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                    Else
                        .GENKAKE_FL = m_Toksk.GENKAKE_FL
                    End If
                Else
                    .GENKAKE_FL = m_Toksk.GENKAKE_FL
                End If
            End With
            ' All three reference dates are reset to the default slip date, because a new slip has
            ' no stored dates yet.
            Call ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False)

            ErrCheck_Add_1 = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method and its
            ' class under the exception text. The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Loads the slip whose DATA_NO is in m_Target and runs the edit or delete permission checks.
    ''' Hard failures exit with -255 and a message. Permission problems only clear flags in
    ''' m_GamenKyoka, show a message box and still return 0. PI_IsQuickEdit marks the path where the
    ''' slip is opened directly rather than picked from the list.
    ''' </summary>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Windows.Forms.Control, ByVal PI_IsQuickEdit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ErrCheck_Edit_1 = -255

        Try

            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '------------------------------------------------------------------------
            '【チェック(1)】ログイン連絡用メッセージの受取り
            '------------------------------------------------------------------------
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)
            If PO_ErrMsg <> "" Then Exit Function
            '------------------------------------------------------------------------
            '【チェック(2-1)】伝票Noが未入力
            '------------------------------------------------------------------------
            If PI_IsQuickEdit = False AndAlso txtDenNo.Text = "" Then
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If

            '------------------------------------------------------------------------
            '【チェック(2-2)】入力された伝票Noの存在チェック
            '------------------------------------------------------------------------
            Dim iRtn As Integer = m_clsUri.GetOneDenpyo(m_Target.DATA_NO, m_UriOld, PO_ErrMsg, False)
            If iRtn <> 0 Then
                PO_FocusCtl = Me.txtDenNo
                If iRtn = 15 Then
                    If PI_IsQuickEdit = True Then
                        PO_ErrMsg = "指定された売上伝票は既に削除されています。" & vbCrLf & _
                                    "（売上データヘッダ　データNo[" & m_Target.DATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                Exit Function
            Else
                '一覧の再表示を行わない場合は、ここで伝票Noを表示する
                If PI_IsQuickEdit = True Then
                    ' Only quick edit fills the slip number from the record, because no list
                    ' refresh will put it there; Modified is cleared so this does not count as
                    ' user input.
                    txtDenNo.Text = m_UriOld.DEN_NO : txtDenNo.Modified = False
                End If
                '2016/05/12　請求締時データは入力できない DEV366
                If m_UriOld.DEN_NO = genmDenMishou AndAlso m_bGenkaOnlyEdit Then
                    PO_ErrMsg = "請求時一括消費税伝票では原価の入力はできません。"
                    Exit Function
                End If
                ' From here edits go into m_UriNew, while m_UriOld keeps the record as it was
                ' read. The closing type for the combo and the check below read m_UriOld.
                m_UriNew = m_UriOld.Clone  'データ保持
                With m_Target
                    ' Copies into m_Target the header values that later processing reads from
                    ' m_Target rather than from the slip record.
                    .JDATA_NO = m_UriNew.JDATA_NO
                    .GENKAKE_FL = m_UriNew.GENKAKE_FL
                    .TAX_PROC_FL = m_UriNew.TAX_PROC_FL
                    .MEMO = m_UriNew.MEMO
                End With
                With m_UriNew
                    '受注No
                    Me.txtJyuNo.Text = .JYU_NO : Me.txtJyuNo.Modified = False
                    '検収No
                    If .D53_KENSYU_NO = 0 Then
                        Me.txtKensyuNo.Text = ""
                    Else
                        Me.txtKensyuNo.Text = .D53_KENSYU_NO
                    End If
                    Me.txtKensyuNo.Modified = False
                    '請求書発行No.
                    If .D57_SEIBIURI_NO = 0 Then
                        Me.txtSeibiUriNo.Text = ""
                    Else
                        Me.txtSeibiUriNo.Text = .D57_SEIBIURI_NO
                    End If
                    Me.txtSeibiUriNo.Modified = False

                    '得意先
                    Me.txtTokskCd.Text = .TOKSK_CD : Me.txtTokskCd.Modified = False
                    Me.txtTokskNm1.Text = .TOKSK_NM1 : Me.txtTokskNm2.Text = .TOKSK_NM2
                    '<<20131008 課税区分追加>>
                    Call SetSelectedIndex_CboTaxProcFl(m_UriNew.TAX_PROC_FL)

                    '締日
                    FK04.FK04_GetComboSelectIndex(cboSimeType, CStr(m_UriOld.SIME_TYPE), True, 0, 0)

                End With

                '取得した【伝票データ(m_Uri_New)】をもとに【得意先構造体(m_Toksk)】を取得してラベル表示
                iRtn = GetTokskStruct(m_UriNew.TOKSK_CD, m_UriNew.SEQSK_CD, MstDef.defFindSiyoKbn.SiyoOn)
                ' Failure here means the slip refers to a customer that is no longer in the
                ' master. It is reported as a system error with the code, and the focus goes to
                ' the slip number because the customer code came from stored data.
                If iRtn <> 0 Then
                    PO_FocusCtl = Me.txtDenNo
                    If iRtn = 15 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                   "指定伝票の得意先コード（" & m_UriNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf & _
                                   "処理を続行できません"
                    End If
                    Exit Function
                End If
                '現場の存在チェック
                m_GenbaRec.Initialize()
                If m_UriNew.GENBA_CD.Trim <> "" Then
                    ' The site is looked up with SiyoAll, so a site marked out of use is still
                    ' found here; its flag is checked later as a permission rather than as an
                    ' error.
                    iRtn = FK02.FK02_Search_Genba(m_UriNew.TOKSK_CD, m_UriNew.GENBA_CD, False, FK02.FK02Siyokbn.SiyoAll)
                    If iRtn <> 0 Then
                        PO_FocusCtl = Me.txtDenNo
                        If iRtn = 15 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                        "指定伝票の現場コード（" & m_UriNew.GENBA_CD & "）が現場マスタから削除されているため、" & vbCrLf & _
                                        "処理を続行できません"
                        End If
                        Exit Function
                    End If
                    m_GenbaRec = FK02.gusrFK02_Genba
                End If
                ' Drawn after the customer and site are loaded, because the closing-day label
                ' depends on them.
                Hyoji_LabelSimeBi()

                ' Unlike a new slip, the reference dates come from the stored slip date and
                ' delivery date.
                Call ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.DEN_YMD, m_UriNew.HAIT_YMD, False, False, False)

                ' Tax information is taken from the body lines only for ordinary slips; the
                ' reserved tax slip is skipped. A failure there exits with that routine's message.
                If m_UriNew.DEN_NO <> genmDenMishou Then    '請求締時データは消費税情報を抑える仕組みが違うのでスキップ
                    '消費税情報の抑え
                    iRtn = PullOutTaxInfoFromBdList(PO_ErrMsg)
                    If iRtn <> 0 Then
                        PO_FocusCtl = Me.txtDenNo
                        Exit Function
                    End If
                End If

                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                FK01_WriteOpeLog("表示", "売上No: " & txtDenNo.Text & ", 得意先コード: " & txtTokskCd.Text & ", 伝票日付: " & m_UriNew.DEN_YMD)
                '-----------------------------------------------------------------------------------------------------------------

                '------------------------------------------------------------------------
                '【チェック(3)】相手先ー締年月日上限チェック(請求済みの伝票の場合)
                '------------------------------------------------------------------------
                If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" AndAlso m_UriOld.SIME_TYPE = genmSimeType.NotSettle Then
                    ' Runs only when a billing confirmation date exists and the slip's closing
                    ' type is NotSettle. Both dates are converted by Com06_99toDD and compared as
                    ' strings, so the result depends on both having the same fixed-width layout.
                    Dim sTmpSeiq_YMD As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                    Dim sTmpUriOldSime_YMD As String = Com06_99toDD(m_UriNew.SIME_YMD)
                    Dim sTmpDispUriOldSime_YMD As String = ToYMDFormat(sTmpUriOldSime_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    ' Example: confirmed up to 20240131 and slip closing date 20240120 makes the
                    ' slip count as billed. All edit flags are cleared and the method returns 0 at
                    ' once, so checks 4 to 6 are skipped and the slip opens read-only.
                    If sTmpSeiq_YMD >= sTmpUriOldSime_YMD Then
                        With m_GamenKyoka
                            .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                        End With
                        'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                        If PI_IsQuickEdit = True Then Me.Show()
                        '-----------------------------------------------------------------------------------------------------------------
                        MessageBox.Show(sTmpDispUriOldSime_YMD & "の請求確定済みのため、変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ErrCheck_Edit_1 = 0
                        Exit Function
                    End If
                End If

                '------------------------------------------------------------------------
                '【チェック(4)】入力可能年月日上下限チェック
                '------------------------------------------------------------------------
                Select Case m_Mode
                    ' Only edit modes whose login has edit rights get the checks below. In these
                    ' checks each failure shows its own message and clears flags, but none of them
                    ' exits, so several messages can appear in turn.
                    Case MyMode.Edit_1, MyMode.Edit_2
                        If m_Kengen.Edit = True Then
                            ' Slip dates are compared as strings with the allowed input window; a
                            ' blank limit means no limit on that side.
                            If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                                With m_GamenKyoka
                                    .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            If Trim(gunyINP_MAX_YMD) <> "" AndAlso m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                                With m_GamenKyoka
                                    .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                            '------------------------------------------------------------------------
                            '【チェック(5)】採番範囲上下限チェック
                            '------------------------------------------------------------------------
                            Dim bSaibanFlag As Boolean = False
                            ' MAX_NO = 0 means no upper limit. Example: MIN_NO 1000, MAX_NO 1999
                            ' and DATA_NO 2500 is out of range; with MAX_NO 0 the same slip
                            ' passes.
                            If m_Saiban.MAX_NO <> 0 Then
                                If m_Saiban.MIN_NO > m_UriNew.DATA_NO OrElse m_UriNew.DATA_NO > m_Saiban.MAX_NO Then
                                    'エラーリターン
                                    bSaibanFlag = True
                                End If
                            Else
                                If m_Saiban.MIN_NO > m_UriNew.DATA_NO Then
                                    'エラーリターン
                                    bSaibanFlag = True
                                End If
                            End If
                            If bSaibanFlag = True Then
                                With m_GamenKyoka
                                    .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & _
                                                "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                                "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            'Add 2016/05/12 請求時一括消費税伝票は修正できない
                            If m_UriNew.DEN_NO = genmDenMishou Then
                                ' The reserved tax slip always opens read-only in edit mode, even
                                ' when every other check passed.
                                With m_GamenKyoka
                                    .RowAdd = False : .RowDel = False : .RowMov = False : .EditValue = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                MessageBox.Show("指定されたデータは請求時一括消費税データため修正できません。" & vbCrLf & "売上伝票を修正後、再度請求締切処理を行ってください。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                            '<<予約業務対応>>
                            '他事業所のデータの修正チェック
                            If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
                                AndAlso FK01.gstrInpJigyou.Trim <> "" _
                                AndAlso m_UriNew.JIGYOU_CD.Trim <> "" _
                                AndAlso FK01.gstrInpJigyou.Trim <> m_UriNew.JIGYOU_CD.Trim Then
                                ' Same office rule as for a new slip, but here it compares the
                                ' office stored on the slip; a mismatch makes the slip read-only
                                ' instead of failing the load.
                                With m_GamenKyoka
                                    .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                            '------------------------------------------------------------------------
                            '【チェック(6)】対象データの中に現場的に使用停止がかかっているモノはないか？　2013/04/02
                            '------------------------------------------------------------------------
                            If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Or m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                ' Or is used so that either record being out of use blocks
                                ' editing. The inner branch picks the message: both out of use,
                                ' customer only, or otherwise the site.
                                With m_GamenKyoka
                                    .EditValue = False : .RowAdd = False : .RowDel = False : .RowMov = False : .DbKousin = False
                                End With
                                'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                                If PI_IsQuickEdit = True Then Me.Show()
                                '-----------------------------------------------------------------------------------------------------------------
                                If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn And m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                    MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ElseIf m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                    MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If

                    ' Every mode other than Edit_1 and Edit_2 reaches this branch. Problems here
                    ' clear only DbKousin, so the slip still displays but cannot be written or
                    ' deleted.
                    Case Else   'MyMode.Delete
                        '明細行の中に、一括レンタルの継続契約項目が含まれていて、
                        'まだ消し込まれていない場合は、伝票の削除を許可しない 2013/03/08
                        For i As Integer = 0 To m_UriOld.Bd.Count - 1
                            ' Rows with classification 101 or 102 and KEIZOKU_FL = 0 block
                            ' deletion. Example: rows (101, flag 1) and (102, flag 0) set the flag
                            ' because of the second row.
                            If m_UriOld.Bd(i).HIN_SYU_BNR >= 101 Then
                                Select Case m_UriOld.Bd(i).HIN_SYU_BNR
                                    Case 101, 102
                                        If m_UriOld.Bd(i).KEIZOKU_FL = 0 Then
                                            m_blnIkkatuDenpyo = True
                                        End If
                                End Select
                            End If
                        Next
                        If m_blnIkkatuDenpyo = True Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは出荷時に作成した、一括レンタル商品を含む伝票のため、削除できません。" & vbCrLf & vbCrLf & _
                                            "削除したい場合は、受注入力画面で出荷取消を実行して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '入力可能年月日上下限チェック 2016/11/07 DEV366
                        If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        If Trim(gunyINP_MAX_YMD) <> "" AndAlso m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '採番範囲上下限チェック
                        Dim bSaibanFlag As Boolean = False
                        ' Same range rule as in edit mode. MAX_NO 0 means no upper bound, and
                        ' the number tested is DATA_NO.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_UriNew.DATA_NO OrElse m_UriNew.DATA_NO > m_Saiban.MAX_NO Then
                                'エラーリターン
                                bSaibanFlag = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_UriNew.DATA_NO Then
                                'エラーリターン
                                bSaibanFlag = True
                            End If
                        End If
                        If bSaibanFlag = True Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & _
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                            "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        'Add 2016/05/12 請求時一括消費税伝票の削除時の案内
                        If m_UriNew.DEN_NO = genmDenMishou Then
                            ' This message only informs the user; deletion stays allowed.
                            MessageBox.Show("指定されたデータは請求時一括消費税データです。" & vbCrLf & "削除後は再度請求締切処理を行ってください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        '検収入力から作成された伝票は消せない 2012/11/14
                        If m_UriNew.KENSYU_DATA_NO <> 0 And m_UriNew.KEIZOKU_INIT_FL = 0 Then
                            ' A slip made from inspection entry (KENSYU_DATA_NO not 0) cannot be
                            ' deleted here unless KEIZOKU_INIT_FL is non-zero.
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは検収入力により自動作成された伝票のため、この画面では削除できません。" & vbCrLf & vbCrLf & _
                                            "削除したい場合は、検収入力から削除してください。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        '<<予約業務対応>>
                        '他事業所のデータの削除チェック
                        If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
                            AndAlso FK01.gstrInpJigyou.Trim <> "" _
                            AndAlso m_UriNew.JIGYOU_CD.Trim <> "" _
                            AndAlso FK01.gstrInpJigyou.Trim <> m_UriNew.JIGYOU_CD.Trim Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '------------------------------------------------------------------------
                        '【チェック(6)】削除対象データの中に現場的に使用停止がかかっているモノはないか？　2013/04/02
                        '------------------------------------------------------------------------
                        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Or m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            ' As in edit mode, Me.Show() runs for quick edit before the message
                            ' box, so the form is visible behind the message.
                            m_GamenKyoka.DbKousin = False
                            'Add　2011/08/04 -------------------------------------------------------------------------------------------------
                            If PI_IsQuickEdit = True Then Me.Show()
                            '-----------------------------------------------------------------------------------------------------------------
                            If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn And m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                End Select
            End If

            ' Reaching here means the slip loaded. A result of 0 does not mean it may be changed;
            ' callers must read m_GamenKyoka for that.
            ErrCheck_Edit_1 = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Shows a number on a label: red when negative, black otherwise. A non-numeric value,
    ''' including an empty string, leaves the label blank. The label's name selects the format:
    ''' lblArariRitu becomes a whole percent (12.6 gives "13%"), lblJurSum uses gstrFmtJurSyosuDisp,
    ''' and any other label uses "#,##0" (-1234 gives "-1,234").
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        If PI_Label Is Nothing Then Exit Sub
        With PI_Label
            ' IsNumeric is tested first, so CDec is never given text it cannot convert.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            .Text = ""
            If IsNumeric(PI_Value) Then
                ' Matching is by control name, so a label added to the form with one of these
                ' names gets that format.
                Select Case PI_Label.Name
                    Case Me.lblArariRitu.Name
                        .Text = CInt(PI_Value) & "%"
                    Case Me.lblJurSum.Name
                        .Text = Format(CDec(PI_Value), gstrFmtJurSyosuDisp)
                    Case Else
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With
    End Sub
End Class
