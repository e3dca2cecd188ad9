' Loads an existing slip into this form for editing or deletion, checks it, fills the header
' controls and then limits what the screen may do with it. ErrCheck_Edit_1 reads the record by
' m_Target.JDATA_NO into m_JyuOld and makes the working copy m_JyuNew. It then looks up the
' customer and site, checks for related shipment data and for shipped and inspected rows, and
' works out billing-confirmed and input-range lock flags. Those flags, with m_Mode, m_Kengen and
' m_Saiban, decide which fields of m_GamenKyoka are cleared and which warnings are shown. Hard
' failures return -255 with focus on txtJyuNo, while restrictions change only m_GamenKyoka and
' still return 0.
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 when the slip was loaded and checked, and -255 otherwise. When PO_FocusCtl is not
    ''' Nothing, the caller should move focus there and show PO_ErrMsg. PI_IsQuickEdit marks the
    ''' path where the slip number is already known and the header fields are not yet on screen.
    ''' </summary>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByVal PI_IsQuickEdit As Boolean _
                          , ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code, so every Exit Try and the Catch return -255. Only the last
        ' statement of the Try sets 0.
        ErrCheck_Edit_1 = -255
        Dim intRet As Integer
        Try
            ' Both outputs are cleared first so that a focus target or message left from an
            ' earlier call is never reported for this one.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' Any text this call places in PO_ErrMsg stops the check before the slip is read.
            FK01_GetUnyoInfoComm(PO_ErrMsg)
            If PO_ErrMsg <> "" Then Exit Try


            '//クイック修正の場合は受注番号は過去已に入力済
            If Not PI_IsQuickEdit Then
                ' Only the empty case is tested here. The read below goes by m_Target.JDATA_NO,
                ' not by this box's text, so m_Target must already hold the data number when this
                ' method is called.
                If txtJyuNo.Text = "" Then
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    Exit Try
                End If
            End If

            '//レコードの取得
            intRet = g_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, m_JyuOld, PO_ErrMsg, False)
            ' 0 means the slip was read into m_JyuOld. 15 is reported as a missing slip, and in
            ' quick edit the message also carries the data number. Any other code stops the load
            ' and leaves PO_ErrMsg as the read call returned it.
            Select Case intRet
                Case 0

                Case 15
                    PO_FocusCtl = txtJyuNo
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された受注伝票は既に削除されています。" & vbCrLf _
                        & "（受注データヘッダ　データNo[" & m_Target.JDATA_NO & "]）"
                    Else
                        PO_ErrMsg = "指定された伝票は存在しません。"
                    End If
                    Exit Try
                Case Else
                    PO_FocusCtl = txtJyuNo
                    Exit Try
            End Select


            '//クイック修正の場合は各項目は画面に直接反映されていないので、
            '//過去已に読込み済の値を取得
            If PI_IsQuickEdit Then
                ' In quick edit the user never typed into this box, so it is filled from the
                ' loaded record. Its Modified flag is cleared so the value does not count as a
                ' user change.
                txtJyuNo.Text = m_JyuOld.JYU_NO
                txtJyuNo.Modified = False
            End If


            '//読込んだデータを現値として保持
            m_JyuNew = m_JyuOld.Clone


            '//登録済の各目的データを保持
            With m_Target
                ' m_Target receives the registered header values here, before any screen control
                ' is filled from the record.
                .MDATA_NO = m_JyuNew.MDATA_NO
                .GENKAKE_FL = m_JyuNew.GENKAKE_FL
                .TAX_PROC_FL = m_JyuNew.TAX_PROC_FL
                .MEMO = m_JyuNew.MEMO
                .SIME_YMD_FL = m_JyuNew.SIME_YMD_FL
            End With

            '//==========================================
            '//画面表示(コントロール)
            '//==========================================

            '// メモ欄は画面にも読込み済なので表示しない

            Dim wkbln As Boolean

            With m_JyuNew
                '//見積No.
                txtMitNo.Text = .MIT_NO
                ' Clearing Modified after each load from the record keeps these values from
                ' looking like user edits.
                txtMitNo.Modified = False
                '//得意先コード
                txtTokskCd.Text = .TOKSK_CD : txtTokskCd.Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm2.Text = .TOKSK_NM2

                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                ' The closing type is passed as the text of its integer value, so a SIME_TYPE of 0
                ' is looked up as "0".
                FK04_GetComboSelectIndex(cboSimeType, CStr(CInt(.SIME_TYPE)), True, 0, 0)

            End With


            '//================================
            '//おまけ情報表示
            '//================================
            intRet = GetTokskStruct(m_JyuNew.TOKSK_CD, MstDef.defFindSiyoKbn.All)
            ' 15 is reported as a customer missing from the master and stops the load. Other
            ' non-zero codes also stop it, but this code sets no message of its own for them. This
            ' call runs before any use of g_Toksk below.
            Select Case intRet
                Case 0
                Case 15
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                      & vbCrLf _
                      & "指定伝票の得意先コード（" & m_JyuNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf _
                      & "処理を続行できません"
                    Exit Try
                Case Else
                    PO_FocusCtl = txtJyuNo
                    Exit Try
            End Select

            '//現場の情報はこれまでの処理ではgrid２行目に於いてセットされている。
            g_GenbaRec.Initialize()
            If m_JyuNew.GENBA_CD.Trim <> "" Then
                intRet = FK02_Search_Genba(m_JyuNew.TOKSK_CD, m_JyuNew.GENBA_CD, False, FK02.FK02Siyokbn.SiyoAll)
                ' Same pattern as the customer lookup: 15 is reported as a site missing from the
                ' master, and any other non-zero code stops the load without a message from this
                ' code.
                Select Case intRet
                    Case 0


                    Case 15
                        PO_FocusCtl = txtJyuNo
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                          & vbCrLf _
                          & "指定伝票の現場コード（" & m_JyuNew.GENBA_CD & "）が現場マスタから削除されているため、" & vbCrLf _
                          & "処理を続行できません"
                        Exit Try
                    Case Else
                        PO_FocusCtl = txtJyuNo
                        Exit Try
                End Select
                ' Copied only after a result of 0, because every other result has already left the
                ' Try.
                g_GenbaRec = gusrFK02_Genba
            End If
            ' Called after the customer, the site and the closing-type combo have been set from
            ' this slip.
            Hyoji_LabelSimeBi()

            Call ResetKjnDate(m_JyuNew.DEN_YMD, m_JyuNew.START_YMD, m_JyuNew.HAIT_YMD, False, False, False)

            '//データグリッド右上の現在根拠区分・税率を更新
            intRet = PullOutTaxInfoFromBdList(PO_ErrMsg)
            ' Any non-zero result stops the load, leaving PO_ErrMsg as the tax call set it.
            If intRet <> 0 Then
                PO_FocusCtl = txtJyuNo
                Exit Try
            End If


            '// 関連データ（出荷伝票ヘッダ、出荷伝票兼中ヘッダに同じ受注データNoが使われていないか）
            intRet = Seek_D11_URI_HD_and_D12_URI_BD(m_JyuNew.JDATA_NO, PO_ErrMsg)
            ' Unlike the lookups above, 15 is not an error here. It leaves m_KanrenExist.UriHdBd
            ' unchanged and the load continues, while 0 marks related shipment data.
            Select Case intRet
                Case 0
                    '// 出荷データ関連あり
                    ' （出荷先はどの明細も任意編集できる）
                    m_KanrenExist.UriHdBd = True
                Case 15

                Case Else
                    PO_FocusCtl = txtJyuNo
                    Exit Try
            End Select

            Dim i As Integer

            ' //出荷関連データ有
            ' //-> 出荷済明細単位で決まる以下の制限を適用
            ' //     /追加・削除・・・削除不可
            ' //     /得意先コード・得意先見積No.・現場コード・商品コード　・・・出荷済明細があれば編集不可
            ' //     /数量・単価・他・・・出荷済明細があれば採番以外編集不可

            For i = 0 To m_JyuNew.Bd.Count - 1
                If m_JyuNew.Bd(i).SyukkaCnt > 0 Then
                    m_KanrenExist.Syukka = True
                    Exit For
                End If
            Next
            For i = 0 To m_JyuNew.Bd.Count - 1
                If m_JyuNew.Bd(i).HenkCnt > 0 Then
                    m_KanrenExist.Henk = True
                    Exit For
                End If
            Next


            ' //検収済明細があったら、離脱時、他所で最も早い検収日を表示している
            Dim minHenkYmd As String
            Dim minEndYmd As String
            ' Blank dates are skipped, and the first non-blank value seeds each minimum. Later
            ' values replace it when they are smaller in string order. With HENK_YMD_min values of
            ' "20240310", "" and "20240305", the result is "20240305". This holds only while every
            ' value has the same fixed-width, year-first form.
            If m_KanrenExist.Henk Then
                minHenkYmd = ""
                minEndYmd = ""
                For i = 0 To m_JyuNew.Bd.Count - 1
                    If m_JyuNew.Bd(i).HENK_YMD_min <> "" Then
                        If minHenkYmd = "" Then
                            minHenkYmd = m_JyuNew.Bd(i).HENK_YMD_min
                        Else
                            If minHenkYmd > m_JyuNew.Bd(i).HENK_YMD_min Then
                                minHenkYmd = m_JyuNew.Bd(i).HENK_YMD_min
                            End If
                        End If
                    End If
                    If m_JyuNew.Bd(i).END_YMD_min <> "" Then
                        If minEndYmd = "" Then
                            minEndYmd = m_JyuNew.Bd(i).END_YMD_min
                        Else
                            If minEndYmd > m_JyuNew.Bd(i).END_YMD_min Then
                                minEndYmd = m_JyuNew.Bd(i).END_YMD_min
                            End If
                        End If
                    End If
                Next
                ' Both minimums are stored only when some row is inspected, and END_YMD_min is
                ' scanned under that same guard. When Henk is False, m_Target keeps its previous
                ' minimums.
                m_Target.HENK_YMD_Min = minHenkYmd
                m_Target.END_YMD_Min = minEndYmd
            End If


            ' // 請求確定日がセットされた伝票は、開始日または、配達日の編集は不可とする。
            Dim Seiq_Yyyymmdd As String
            Dim Sime_Yyyymm As String
            ' Runs only when the customer has a confirmed billing date and the slip as read has
            ' SIME_TYPE 0. Otherwise both m_SeqKakuteiFl flags keep their entry values.
            If Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                If CType(m_JyuOld.SIME_TYPE, Integer) = 0 Then

                    With m_JyuNew
                        Seiq_Yyyymmdd = Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                        Sime_Yyyymm = ""

                        ' //-------------------------------------------------
                        ' //締日の項目が月末ではなく個別指定日の場合は
                        ' //その指定された個別締日の末日が確定しているか。
                        ' //請求確定されていても、以後、個別指定日の末日分
                        ' //が出荷・納品された場合には、再度請求するため
                        ' //というベースの考え方による。
                        ' //（='%99この部分を個別指定締日として利用している）
                        ' //-------------------------------------------------

                        If .SIME_YMD_FL = genmSimeYmdFl.Sitei Then
                            ' With a specific closing day, the slip's SIME_YMD_FIRST replaces the
                            ' month-end rule below. A blank value falls back to that rule.
                            Sime_Yyyymm = .SIME_YMD_FIRST    'YYYY/MM/DD
                        End If

                        ' Dates are compared as text, and a slip date on or before the confirmed
                        ' billing date counts as already billed. With Seiq_Yyyymmdd "20240131", a
                        ' HAIT_YMD of "20240120" sets the delivery flag True, while a START_YMD of
                        ' "20240205" sets the start flag False.
                        If Sime_Yyyymm = "" Then
                            '末日指定※
                            If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.HaitYmd Then
                                If Seiq_Yyyymmdd >= .HAIT_YMD Then
                                    m_SeqKakuteiFl_HaitYmd = True
                                Else
                                    m_SeqKakuteiFl_HaitYmd = False
                                End If

                                If Seiq_Yyyymmdd >= .START_YMD Then
                                    m_SeqKakuteiFl_StartYmd = True
                                Else
                                    m_SeqKakuteiFl_StartYmd = False
                                End If

                            Else
                                ' // 納品日未対応
                                If Seiq_Yyyymmdd >= .START_YMD Then
                                    m_SeqKakuteiFl_StartYmd = True
                                Else
                                    m_SeqKakuteiFl_StartYmd = False
                                End If
                            End If
                        Else
                            ' Both flags move together here. If the confirmed date is earlier than
                            ' the converted closing date, neither date counts as billed; if it is
                            ' equal or later, both do.
                            If Seiq_Yyyymmdd < Com06_99toDD(Sime_Yyyymm) Then
                                m_SeqKakuteiFl_StartYmd = False
                                m_SeqKakuteiFl_HaitYmd = False
                                '// 次の位置への遷移を許す
                            Else
                                m_SeqKakuteiFl_StartYmd = True
                                m_SeqKakuteiFl_HaitYmd = True
                            End If
                        End If
                    End With
                End If
            End If

            '開始日座金 ver.2以降
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > m_JyuNew.START_YMD Then
                    m_ReadingInpLock_StartYmd = True
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If m_ReadingInpLock_StartYmd = False Then
                    If m_JyuNew.START_YMD > gunyINP_MAX_YMD Then
                        m_ReadingInpLock_StartYmd = True
                    End If
                End If
            End If

            '配達日座金 ver.2以降
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > m_JyuNew.HAIT_YMD Then
                    m_ReadingInpLock_HaitYmd = True
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If m_ReadingInpLock_HaitYmd = False Then
                    If m_JyuNew.HAIT_YMD > gunyINP_MAX_YMD Then
                        m_ReadingInpLock_HaitYmd = True
                    End If
                End If
            End If

            ' The log entry uses the slip number as shown in the box together with the loaded
            ' start date.
            FK01_WriteOpeLog("表示", "受注No: " & txtJyuNo.Text & ", " _
                   & "得意先コード: " & txtTokskCd.Text & ", " _
                   & "開始日: " & m_JyuNew.START_YMD)


            ' ▼▼▼ 20170221 追加---------------------------------------------------------------
            intRet = GetWebReportPath(m_JyuNew, PO_ErrMsg)
            ' Any non-zero result stops the load, with focus on the slip number box.
            If intRet <> 0 Then
                PO_FocusCtl = txtJyuNo
                Exit Try
            End If
            ' ▲▲▲ ---------------------------------------------------------------------------


            Select Case m_Mode
                ' Edit_1 and Edit_2 share the edit rules, and all of them are skipped when
                ' m_Kengen.Edit is False; every other mode takes the delete rules. A failed rule
                ' clears fields of m_GamenKyoka and shows a warning but never leaves the Try, so
                ' the caller reads the narrowed m_GamenKyoka after a return of 0.
                Case MyMode.Edit_1, MyMode.Edit_2
                    If m_Kengen.Edit Then
                        '//受発注入力年月日（受発注データ引当入力用)
                        '//事業所毎範囲内か、チェック
                        If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                            ' A slip date before the lower bound locks the whole screen: value
                            ' edits, row add, delete and move, and the database update. In quick
                            ' edit the form is shown first so it is visible when the warning
                            ' opens.
                            If gunyINP_MIN_YMD_JYUHTU > m_JyuNew.DEN_YMD Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With
                                If PI_IsQuickEdit Then
                                    '//個別表示の場合の欠点
                                    Me.Show()
                                End If

                                MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If
                        End If
                        ' The upper bound uses the same lock. The two tests are independent, so
                        ' both can fire.
                        If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                            If m_JyuNew.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With
                                If PI_IsQuickEdit Then
                                    '//個別表示の場合の欠点
                                    Me.Show()
                                End If

                                MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        '//採番管理マスタの範囲外ならば修正処理行わせない。
                        wkbln = False
                        ' A MAX_NO of 0 means there is no upper limit. With MIN_NO 1000 and MAX_NO
                        ' 1999, a JDATA_NO of 2500 is out of range; with MAX_NO 0, only numbers
                        ' below 1000 are.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_JyuNew.JDATA_NO OrElse m_JyuNew.JDATA_NO > m_Saiban.MAX_NO Then
                                wkbln = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_JyuNew.JDATA_NO Then
                                wkbln = True
                            End If
                        End If
                        If wkbln Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                '//個別表示の場合の欠点
                                Me.Show()
                            End If

                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & _
                                                "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                                "　拠点間で採番範囲が重複しないように設定されています。）", _
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        '//クイックは事業所別に判断する必要がないのでここで制御しない。
                        If gstrInpYaku <> genmYaku.OtherJigyoOK AndAlso gstrInpJigyou.Trim <> "" _
                                AndAlso m_JyuNew.JIGYOU_CD.Trim <> "" AndAlso gstrInpJigyou.Trim <> m_JyuNew.JIGYOU_CD.Trim Then
                            ' Reached only when the login role is not OtherJigyoOK, both office
                            ' codes are non-blank and they differ after trimming. A blank code on
                            ' either side never blocks.
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                '//個別表示の場合の欠点
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        ' Inspected or shipped rows stop row add and delete, but value edits and
                        ' the database update stay allowed. When both flags are set, both warnings
                        ' appear.
                        If m_KanrenExist.Henk Then
                            With m_GamenKyoka
                                '//検収済明細あったら出荷明細の追加は不可
                                .RowAdd = False
                                .RowDel = False
                            End With
                            ' // 明細行毎での対応
                            MessageBox.Show("指定されたデータは、検収済の明細を含む伝票のため、明細の追加・削除、出荷取消ができません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        If m_KanrenExist.Syukka Then
                            With m_GamenKyoka
                                '//納品済明細あったら出荷明細の追加は不可
                                .RowAdd = False
                                .RowDel = False
                            End With
                            ' // 明細行毎での対応
                            MessageBox.Show("指定されたデータは、出荷済み伝票のため、明細の追加・削除ができません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If


                        ' In edit mode, billing-confirmed dates only produce a warning, and only
                        ' when a shipped row exists. No field of m_GamenKyoka changes here.
                        If m_SeqKakuteiFl_HaitYmd OrElse m_SeqKakuteiFl_StartYmd Then
                            If m_KanrenExist.Syukka Then

                                MessageBox.Show("指定されたデータは、請求確定済の伝票のため、一部の項目が変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If
                        End If


                        '//配達日座金 ver.2以降 ＠＠＠計上日が選択されている場合に納品済の明細の存在をもってエラーを発動する
                        If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.HaitYmd Then
                            '出荷売上日
                            If m_ReadingInpLock_HaitYmd AndAlso m_KanrenExist.Syukka Then

                                ' When the shipment sales date follows the delivery date, only the
                                ' delivery-date lock matters. Otherwise the start and delivery
                                ' locks are checked separately, and each can warn when shipped
                                ' rows exist.
                                MessageBox.Show("指定されたデータは、配達日が入力可能年月日の範囲外のため、一部の項目が変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If
                        Else
                            '開始日座金 ver.2以降  ＠＠＠開始日が選択されている場合に納品済の明細の存在をもってエラーを発動する
                            If m_ReadingInpLock_StartYmd Then
                                If m_KanrenExist.Syukka Then

                                    MessageBox.Show("指定されたデータは、開始日が入力可能年月日の範囲外のため、一部の項目が変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End If
                            End If
                            '配達日座金 ver.2以降  ＠＠＠開始日が選択されている場合に納品済の明細の存在をもってエラーを発動する
                            If m_ReadingInpLock_HaitYmd Then
                                '出荷売上日 ver.2以降
                                If m_KanrenExist.Syukka Then

                                    MessageBox.Show("指定されたデータは、配達日が入力可能年月日の範囲外のため、一部の項目が変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End If
                            End If
                        End If

                        ' Or and And evaluate both sides. The outer test fires when either usage
                        ' state is not SiyoOn, and the inner tests choose the message: both, the
                        ' customer only, or else the site.
                        If Not (g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn) Or Not (g_GenbaRec.SIYO_KBN = genmSiyoKbn.SiyoOn) Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            If Not (g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn) And Not (g_GenbaRec.SIYO_KBN = genmSiyoKbn.SiyoOn) Then
                                MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                If Not g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                                    MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If

                    End If '//fl_Edit

                ' In the delete rules, most checks clear only DbKousin and leave screen values
                ' alone. Inspected rows, billing-confirmed shipped slips and out-of-range dates
                ' with shipped rows also clear EditValue.
                Case Else
                    '// 削除
                    '//受発注入力年月日（受発注データ引当入力用)
                    '//事業所毎範囲内か、チェック
                    If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                        If gunyINP_MIN_YMD_JYUHTU > m_JyuNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                        If m_JyuNew.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    '//採番管理マスタの範囲外ならば修正処理行わせない。
                    wkbln = False
                    If m_Saiban.MAX_NO <> 0 Then
                        ' Same range rule as in edit mode, where a MAX_NO of 0 leaves no upper
                        ' limit.
                        If m_Saiban.MIN_NO > m_JyuNew.JDATA_NO OrElse m_JyuNew.JDATA_NO > m_Saiban.MAX_NO Then
                            wkbln = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_JyuNew.JDATA_NO Then
                            wkbln = True
                        End If
                    End If
                    If wkbln Then
                        m_GamenKyoka.DbKousin = False

                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & _
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                            "　拠点間で採番範囲が重複しないように設定されています。）", _
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' Same office rule as in edit mode, but only the database update is blocked.
                    If gstrInpYaku <> genmYaku.OtherJigyoOK AndAlso gstrInpJigyou.Trim <> "" _
                            AndAlso m_JyuNew.JIGYOU_CD.Trim <> "" AndAlso gstrInpJigyou.Trim <> m_JyuNew.JIGYOU_CD.Trim Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    If m_KanrenExist.Syukka Then
                        ' For shipped slips, a non-blank m_sSyukkaTorikesiErrMsg blocks the delete
                        ' and is shown as the warning. When it is blank, only users without
                        ' m_Kengen.SyukkaCancel are blocked.
                        If m_sSyukkaTorikesiErrMsg.Trim <> "" Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show(m_sSyukkaTorikesiErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            If Not m_Kengen.SyukkaCancel Then
                                ' // この権限がある従業員にとって、本処理は出荷取消とする
                                m_GamenKyoka.DbKousin = False
                                MessageBox.Show("出荷取消の権限がないため、出荷取消できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                    End If

                    ' A customer or site that is not in use blocks saving.
                    If Not (g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn) Or Not (g_GenbaRec.SIYO_KBN = genmSiyoKbn.SiyoOn) Then
                        m_GamenKyoka.DbKousin = False
                        If PI_IsQuickEdit Then
                            Me.Show()
                        End If
                        If Not (g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn) And Not (g_GenbaRec.SIYO_KBN = genmSiyoKbn.SiyoOn) Then
                            MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            If Not g_Toksk.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                                MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If

                    ' Unlike edit mode, where inspected rows only stop row add and delete, here
                    ' they block the whole operation.
                    If m_KanrenExist.Henk Then
                        m_GamenKyoka.EditValue = False
                        m_GamenKyoka.DbKousin = False
                        If PI_IsQuickEdit Then
                            Me.Show()
                        End If
                        MessageBox.Show("指定されたデータは、検収済の明細を含む伝票のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If


                    ' A billing-confirmed date blocks deletion only when the slip also has a
                    ' shipped row.
                    If m_SeqKakuteiFl_HaitYmd OrElse m_SeqKakuteiFl_StartYmd Then
                        ' 請求済みである出荷、返品では伝票番号以降全て削除不可
                        If m_KanrenExist.Syukka Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.DbKousin = False
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、請求確定済の伝票のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If


                    '//配達日座金 ver.2以降
                    If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.HaitYmd Then
                        '出荷売上日
                        If m_ReadingInpLock_HaitYmd AndAlso m_KanrenExist.Syukka Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.DbKousin = False
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            ' Uses the same branching on the shipment sales date as the edit
                            ' rules, but every hit clears both EditValue and DbKousin.
                            MessageBox.Show("指定されたデータは、配達日が入力可能年月日の範囲外のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Else
                        '開始日座金 ver.2以降
                        If m_ReadingInpLock_StartYmd AndAlso m_KanrenExist.Syukka Then
                            m_GamenKyoka.EditValue = False
                            m_GamenKyoka.DbKousin = False
                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、開始日が入力可能年月日の範囲外のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        '配達日座金 ver.2以降
                        If m_ReadingInpLock_HaitYmd Then
                            '出荷売上日 ver.2以降
                            If m_KanrenExist.Syukka Then
                                m_GamenKyoka.EditValue = False
                                m_GamenKyoka.DbKousin = False
                                If PI_IsQuickEdit Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、配達日が入力可能年月日の範囲外のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If

            End Select


            ' Reached only when no step left the Try. The warnings above do not change this
            ' result.
            ErrCheck_Edit_1 = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its reflected
            ' type and its name. The return value stays -255.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

End Class
