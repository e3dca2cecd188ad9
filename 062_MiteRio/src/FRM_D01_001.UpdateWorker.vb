' Validates an estimate slip before it is saved, then runs the insert, update or delete on a
' background worker. ErrCheck_2 checks the header fields first, then each detail record in
' m_MitNew.Bd that is not flagged for deletion, and finally the detail line count. It reports the
' first problem through its ByRef outputs: a control to focus, or a sheet row and column, plus a
' message. Some checks only warn: they show a Yes/No dialog and go on if the user accepts.
' bgwKousin_DoWork reads the task kind from m_BgKousin, calls the matching m_clsMit method and
' writes the outcome back into m_BgKousin. bgwKousin_RunWorkerCompleted then raises the form's
' completion notification.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "内部定数・構造体／部分クラス"
#End Region

#Region "内部変数"

    '-- 伝票データ

    '-- サブ画面からの画面更新処理用
#End Region

#Region "コントロール"
#End Region

#Region "一括エラーチェック関連"

    '-------------------------------------------------------------------------------
    '　機能：入力されたデータのエラーチェック（複数セット含む）
    '　引数：PO_FocusCtl.........フォーカス設定対象コントロール（nothing返し）
    '　　　：PO_ErrRow...........エラー行(-1:行を特定せず）（nothing返し）
    '　　　：PO_ErrCol...........エラー列(-1:列を特定せず）（nothing返し）
    '　　　：PO_ErrMsg...........エラーMSG（編集後）（nothing返し）
    '　戻値：=0:エラーなし, <0:エラーあり
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, _
                                 ByRef PO_ErrRow As Integer, _
                                 ByRef PO_ErrCol As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' The default result is -255. Every Exit Try falls through to End Function with this
        ' value, and so does the Catch block, so only the explicit Return 0 at the end means
        ' success.
        ErrCheck_2 = -255
        Dim rtn As Integer
        ' This list is only the output buffer for the duplicate-number lookup below. Its contents
        ' are not read afterwards.
        Dim objDenpys As New List(Of CLS_D01_Mit.gtypMitHd)

        Try
            ' The outputs are reset so that the caller sees "no control, no row (-1), no column
            ' (-1), no message" unless a check sets them. A declined confirmation dialog exits
            ' with a focus target but an empty message.
            PO_FocusCtl = Nothing : PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = "" ' 返り値初期化

            '-- 共通情報（運用日付等）の取得
            If FK01_GetUnyoInfoComm(PO_ErrMsg) <> 0 Then Exit Try

            '-- ヘッダ部のエラーチェック
            If Trim(txtTokskNm1.Text) = "" Then
                PO_FocusCtl = txtTokskNm1 : PO_ErrMsg = "得意先名を入力して下さい。" : Exit Try
            End If
            ' The slip number is checked only when adding and only when the numbering method is
            ' manual input; in other numbering modes the number field is not checked here.
            If m_Mode = MyMode.Add_2 Then
                If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    '-- 採番方法が入力方式の場合、伝票番号のチェック
                    If txtMitNo.Text = "" Then
                        PO_FocusCtl = txtMitNo
                        PO_ErrMsg = "見積Noを入力して下さい。" : Exit Try
                    Else
                        ' From and To are set to the same number, so the list query matches
                        ' exactly this one slip number.
                        With m_clsMit.m_Joken
                            .Initialize()
                            .MitNo_Fr = txtMitNo.Text : .MitNo_To = txtMitNo.Text
                        End With
                        ' Result codes: 15 means no slip has this number, so the check passes. 0
                        ' means the number already exists, so the user is asked to confirm. Any
                        ' other value exits with whatever message GetDenpyoLst placed in
                        ' PO_ErrMsg.
                        rtn = m_clsMit.GetDenpyoLst(objDenpys, PO_ErrMsg, True)
                        If rtn = 15 Then
                            '-- この伝票番号の伝票は存在しない（OK）
                        ElseIf rtn = 0 Then
                            '-- この伝票番号の伝票が既に存在している
                            If MessageBox.Show("入力された見積Noは既に存在していますが、" & vbCrLf & _
                                               "この見積Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                                ' The user declined to reuse the existing number. The focus goes
                                ' back to the number field and the message stays empty, so only
                                ' the focus change signals the stop.
                                PO_FocusCtl = txtMitNo : Exit Try
                            End If
                        Else
                            '-- DBエラー
                            Exit Try
                        End If
                    End If
                End If

            End If
            ' For edit and delete, the date of the slip as originally loaded (m_MitOld) must lie
            ' inside the allowed input window, so a slip dated outside it cannot be changed or
            ' removed. A blank bound means no limit on that side.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then
                '-- 変更・削除の場合、修正前伝票の日付が入力可能範囲にあることのチェック
                If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                    ' Dates are compared as strings, which orders them correctly only when both
                    ' sides use the same fixed-width digit layout. For example, "20231231" <
                    ' "20240105".
                    If gunyINP_MIN_YMD_JYUHTU > m_MitOld.DEN_YMD Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの見積日が" & _
                                    "受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、" & _
                                    "変更・削除できません"
                        Exit Try
                    End If
                End If
                If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                    If m_MitOld.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの見積日が" & _
                                    "受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、" & _
                                    "変更・削除できません"
                        Exit Try
                    End If
                End If
            End If

            ' The date now entered on screen must also fall within the same window, with each
            ' bound again skipped when it is blank.
            If txtDenYmd.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd : PO_ErrMsg = "見積日を入力して下さい。" : Exit Try
            Else
                '-- 入力可能範囲のチェック
                If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                    If gunyINP_MIN_YMD_JYUHTU > txtDenYmd.Text Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "見積日には、" & _
                                    "受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                        Exit Try
                    End If
                End If
                If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                    If txtDenYmd.Text > gunyINP_MAX_YMD_JYUHTU Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "見積日には、" & _
                                    "受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                        Exit Try
                    End If
                End If
            End If

            '-- 見積日が本日から３年以上離れている場合は確認
            Dim strWrn As String = ""
            ' Builds a three-year window around the current time. If today is 20240615, the lower
            ' edge is "20210615": a quote date of 20210614 warns, but 20210615 does not.
            Dim datWk As DateTime = Now
            datWk = datWk.AddYears(-3)
            If datWk.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) > txtDenYmd.Text Then
                strWrn = "見積日が本日より３年以上前です"
            Else
                ' Upper edge: for today 20240615 it is "20270615". A quote date of 20270616 warns;
                ' the edge date itself does not.
                datWk = Now
                datWk = datWk.AddYears(3)
                If datWk.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) < txtDenYmd.Text Then
                    strWrn = "見積日が本日より３年以上先です"
                End If
            End If
            ' AndAlso means the dialog appears only when one of the two range warnings was set.
            ' The default button is No, so pressing Enter cancels the save.
            If strWrn <> "" AndAlso _
               MessageBox.Show(strWrn & vbCrLf & "登録を続行しますか？", C_GAMEN_NAME, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                PO_FocusCtl = txtDenYmd : Exit Try
            End If

            '-- 担当者コード入力
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd : PO_ErrMsg = "担当者を入力して下さい。" : Exit Try
            Else
                ' -- 指定された担当者の事業所　＝ ログイン担当者の事業所でなければエラー（仕様A-26.0）
                If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                    ' The office match is enforced only when the login role is not OtherJigyoOK
                    ' and both trimmed office codes are non-blank. A blank code on either side
                    ' lets the check pass.
                    If gstrInpJigyou.Trim <> "" AndAlso _
                       m_Tanto.JIGYOU_CD.Trim <> "" AndAlso _
                       gstrInpJigyou.Trim <> m_Tanto.JIGYOU_CD.Trim Then
                        PO_FocusCtl = txtTanCd
                        PO_ErrMsg = "指定された担当者の事業所は、ログイン担当者の事業所と異なるため、" & vbCrLf & _
                                    "この伝票を登録／修正できません。"
                        Exit Try
                    End If
                End If
            End If
            ' 配達日
            If Not txtHaitYmd.Value Is Nothing Then
                ' A delivery date earlier than the quote date only needs confirmation, not a hard
                ' stop. If declined, the focus returns to the quote date field.
                If Not txtDenYmd.Value Is Nothing Then
                    If txtHaitYmd.Text < txtDenYmd.Text Then
                        If MessageBox.Show("配達日が見積日より前です。登録を続行しますか？", C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            PO_FocusCtl = txtDenYmd : Exit Try
                        End If
                    End If
                End If
            End If
            ' 開始日
            If Not txtStartYmd.Value Is Nothing Then
                ' The same soft rule applies to the start date: earlier than the quote date asks
                ' for confirmation, and a No moves the focus to the quote date.
                If Not txtDenYmd.Value Is Nothing Then
                    If txtStartYmd.Text < txtDenYmd.Text Then
                        If MessageBox.Show("開始日が見積日より前です。登録を続行しますか？", C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            PO_FocusCtl = txtDenYmd : Exit Try
                        End If
                    End If
                End If
            End If
            ' 配達日と開始日の大小関係チェック
            If Not txtHaitYmd.Value Is Nothing Then
                If Not txtStartYmd.Value Is Nothing Then
                    ' Delivery after start is a hard error. For example, delivery 20240510 with
                    ' start 20240501 fails, while equal dates pass.
                    If txtHaitYmd.Text > txtStartYmd.Text Then
                        PO_FocusCtl = txtHaitYmd
                        PO_ErrMsg = "配達日には開始日以前の日付を入力して下さい。"
                        Exit Try
                    End If
                End If
            End If

            '-- Bodyのエラーチェック
            Dim i, R1 As Integer
            ' These flags record whether each amount cell of the current record is editable. The
            ' sign checks below warn only about editable cells, because locked cells are filled by
            ' the program.
            Dim bolEditable数量 As Boolean
            Dim bolEditable原単価 As Boolean
            Dim bolEditable原価 As Boolean
            Dim bolEditable単価 As Boolean
            Dim bolEditable金額 As Boolean
            Dim strSur_Fg As String, strTan_Fg As String, strKng_Fg As String
            ' Each detail record occupies DanSuu sheet rows, so R1 is the first sheet row of
            ' record i, and a field's Dan offset selects its row within that block. For example,
            ' DanSuu=2, i=3 and Dan=1 give sheet row 7.
            For i = 0 To m_MitNew.Bd.Count - 1
                R1 = i * m_SpdInfo.DanSuu
                ' Records marked for deletion skip every row-level check.
                If Not m_MitNew.Bd(i).DelChk Then
                    '-- 現行の伝区
                    Dim intCurDenkuIdx As Integer = FK07_GetDenkuIdx(m_DenkuMit, m_MitNew.Bd(i).DENKU_CD)

                    '-- 行単位のエラーチェックでスキップされる項目について編集可能状態かを判定する
                    bolEditable数量 = GetCellState_Editable(spd1_Main, R1 + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu) ' 数量の編集可状態を保持
                    bolEditable原単価 = GetCellState_Editable(spd1_Main, R1 + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu) ' 原単価の編集可状態を保持
                    bolEditable原価 = GetCellState_Editable(spd1_Main, R1 + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu) ' 原価の編集可状態を保持
                    bolEditable単価 = GetCellState_Editable(spd1_Main, R1 + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu) ' 単価の編集可状態を保持
                    bolEditable金額 = GetCellState_Editable(spd1_Main, R1 + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu) ' 金額の編集可状態を保持

                    '-- 商品コード
                    Select Case Trim(m_MitNew.Bd(i).DENKU_CD)
                        ' Only these three slip-kind codes require a product code; other kinds may
                        ' leave it blank.
                        Case "C10", "C12", "C13"         ' 施工 工事 支給（工事）
                            If Trim(m_MitNew.Bd(i).HIN_CD) = "" Then
                                PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.HIN_CD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。" : Exit Try
                            End If
                    End Select

                    '-- 商品コード入力
                    If m_MitNew.Bd(i).HIN_CD.Trim <> "" Then
                        ' A non-zero search result stops the check at the product cell. Only code
                        ' 15 gets a message here; other non-zero codes exit without one being set
                        ' by this function.
                        rtn = FK02_Search_Hin(m_MitNew.Bd(i).HIN_CD, False, Nothing, FK02Siyokbn.SiyoAll)
                        If rtn <> 0 Then
                            PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.HIN_CD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            If rtn = 15 Then
                                PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                            End If
                            Exit Try
                        Else
                            '-- この商品が「仕入経費用商品」の場合はエラー（発注・仕入伝票以外では指定できない）
                            If gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                                '-- 「仕入経費用商品」
                                PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.HIN_CD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                ' The expense-item flag is read immediately after the product
                                ' search. Such products are rejected on this slip type.
                                PO_ErrMsg = "この商品コードは仕入経費用商品のため、発注・仕入伝票以外では指定できません。" : Exit Try
                            End If
                        End If
                    End If

                    ' 20210407 見積明細に返却予定日列追加 ST
                    '-- 返却予定日チェック
                    Select Case Trim(m_MitNew.Bd(i).DENKU_CD)
                        Case "C10"                              ' 施工のみ
                            ' The return date is checked only for kind C10 when HIN_SYU_BNR is 101
                            ' or more and a return date is entered, and only if a start date
                            ' exists. It may not be earlier than the start date (string
                            ' comparison).
                            If m_MitNew.Bd(i).HIN_SYU_BNR >= 101 AndAlso _
                               m_MitNew.Bd(i).HENK_YMD.Trim <> "" Then
                                ' -- 返却予定日（=（仕入先）入荷予定日）
                                If Not txtStartYmd.Value Is Nothing Then
                                    '-- 開始日が入力された場合
                                    If m_MitNew.Bd(i).HENK_YMD < txtStartYmd.Text Then
                                        '-- 返却予定日が開始日より前はNG
                                        PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.HENK_YMD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HENK_YMD).Retu
                                        PO_ErrMsg = "返却予定日には開始日以降の日付を入力して下さい。" : Exit Try
                                    End If
                                End If
                            End If
                    End Select
                    ' 20210407 見積明細に返却予定日列追加 ED

                    '-- 課税区分入力
                    If m_MitNew.Bd(i).KAZEI_CD <> "" Then
                        '-- 使用可に 存在するかを見る
                        Dim bolSiyoOk As Boolean = False      ' 使用可の課税区分か
                        Dim strZeirit As String = ""          ' 税率(処理フラグ)
                        ' Finds the first tax-category entry whose code matches. If none matches,
                        ' bolSiyoOk stays False and strZeirit stays "", so the code is treated as
                        ' unusable.
                        For xi As Integer = 0 To m_KazeiUri.Length - 1
                            If m_MitNew.Bd(i).KAZEI_CD = m_KazeiUri(xi).KAZEI Then
                                strZeirit = m_KazeiUri(xi).MinSEKOU
                                If m_KazeiUri(xi).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    bolSiyoOk = True
                                End If
                                Exit For
                            End If
                        Next
                        ' An unusable or unknown tax code is a warning, not an error. Yes clears
                        ' the row and column so the caller will not move the cursor; either answer
                        ' clears the message.
                        If Not bolSiyoOk Then
                            '-- 非使用の課税区分が入力行あり
                            PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.HIN_CD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            ' Re-enables the form, closes any open editor and opens one at the
                            ' offending cell, so the user can see the row the dialog refers to.
                            ' Me.Enabled = False afterwards puts the form back in its disabled
                            ' state.
                            Me.Enabled = True : HideEditor(False) : spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            rtn = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, _
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            If rtn = Windows.Forms.DialogResult.Yes Then
                                PO_ErrRow = -1 : PO_ErrCol = -1 ' 表示を移動しない
                            Else
                                Exit Try
                            End If
                        End If
                        ' -- 開始日が課税区分に登録されている施工日(箇所No.1)より古ければエラー
                        If Not txtStartYmd.Value Is Nothing AndAlso txtStartYmd.Text < strZeirit Then
                            PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(strZeirit) & ")より" & _
                                        "開始日が古い日付になっているため、登録できません。"
                            Exit Try
                        End If

                        ' -- 課税区分が指定されている場合、"税計算なし"はエラー(A-52.0 20200818変更)
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            If m_MitNew.Bd(i).ZEIRIT <> 0 Then
                                PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                                PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                                Exit Try
                            End If
                        End If
                    End If

                    ' The sign checks run only when the record's slip kind was found in
                    ' m_DenkuMit; a negative index skips them. All sign problems for a record are
                    ' collected into one warning.
                    If intCurDenkuIdx >= 0 Then
                        Dim blnWarning As Boolean = False  ' 伝区のタイプにより確認をする必要がある場合にTrueにする

                        '-- 数量・単価・金額の入力内容
                        Select Case m_DenkuMit(intCurDenkuIdx).SUR_FUGO   ' 数量の符号Fg
                            Case -1 ' 数量符号フラグ=-1は"-"のみ入力可
                                strSur_Fg = "-"
                                If bolEditable数量 AndAlso m_MitNew.Bd(i).SUR > 0 Then blnWarning = True   ' 警告対象
                            Case +1 ' 数量符号フラグ=+1は"+"のみ入力可
                                strSur_Fg = "+"
                                If bolEditable数量 AndAlso m_MitNew.Bd(i).SUR < 0 Then blnWarning = True   ' 警告対象
                            Case Else ' 数量符号フラグ=0の場合は表示のみで入力不可
                                strSur_Fg = "0"
                                If bolEditable数量 AndAlso m_MitNew.Bd(i).SUR <> 0 Then blnWarning = True   ' 警告対象
                        End Select

                        Select Case m_DenkuMit(intCurDenkuIdx).TANKA_FUGO  ' 単価/原単価 の符号Fg
                            Case -1 ' 単価/原単価 符号フラグ=-1は"-"のみ入力可
                                strTan_Fg = "-"
                                If bolEditable原単価 AndAlso m_MitNew.Bd(i).GENTANKA > 0 Then blnWarning = True   ' 警告対象
                                If bolEditable単価 AndAlso m_MitNew.Bd(i).TANKA > 0 Then blnWarning = True   ' 警告対象
                            Case +1 ' 単価/原単価 符号フラグ=+1は"+"のみ入力可
                                strTan_Fg = "+"
                                If bolEditable原単価 AndAlso m_MitNew.Bd(i).GENTANKA < 0 Then blnWarning = True   ' 警告対象
                                If bolEditable単価 AndAlso m_MitNew.Bd(i).TANKA < 0 Then blnWarning = True   ' 警告対象
                            Case Else ' 単価/原単価 符号フラグ=0の場合は表示のみで入力不可
                                strTan_Fg = "0"
                                If bolEditable原単価 AndAlso m_MitNew.Bd(i).GENTANKA <> 0 Then blnWarning = True   ' 警告対象
                                If bolEditable単価 AndAlso m_MitNew.Bd(i).TANKA <> 0 Then blnWarning = True   ' 警告対象
                        End Select

                        ' If the quantity or unit-price flag is 0, the amount and cost sign comes
                        ' straight from KNG_FUGO. Otherwise a non-zero KNG_FUGO is replaced by the
                        ' product of the quantity and price signs.
                        If m_DenkuMit(intCurDenkuIdx).SUR_FUGO = 0 OrElse m_DenkuMit(intCurDenkuIdx).TANKA_FUGO = 0 Then
                            '-- 数量か単価のフラグが0の場合、金額フラグに従い数量・単価無し
                            Select Case m_DenkuMit(intCurDenkuIdx).KNG_FUGO     ' 金額／原価の符号Fg
                                Case -1 ' 金額/原価 符号フラグ=-1は"-"のみ入力可
                                    strKng_Fg = "-"
                                    If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA > 0 Then blnWarning = True   ' 警告対象
                                    If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN > 0 Then blnWarning = True   ' 警告対象
                                Case +1 ' 金額/原価 符号フラグ=+1は"+"のみ入力可
                                    strKng_Fg = "+"
                                    If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA < 0 Then blnWarning = True   ' 警告対象
                                    If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN < 0 Then blnWarning = True   ' 警告対象
                                Case Else ' 金額/原価 符号フラグ=0の場合は表示のみで入力不可
                                    strKng_Fg = "0"
                                    If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA <> 0 Then blnWarning = True   ' 警告対象
                                    If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN <> 0 Then blnWarning = True   ' 警告対象
                            End Select
                        Else
                            '-- 数量か単価の符号フラグが同一なら, 数量×単価の符号を元に金額等表示・入力可のチェック
                            Select Case m_DenkuMit(intCurDenkuIdx).KNG_FUGO
                                Case -1, +1
                                    ' For example, SUR_FUGO -1 and TANKA_FUGO +1 give -1, so the
                                    ' amount and cost must not be positive. Two -1 flags give +1,
                                    ' so they must not be negative.
                                    If m_DenkuMit(intCurDenkuIdx).SUR_FUGO * m_DenkuMit(intCurDenkuIdx).TANKA_FUGO = +1 Then
                                        strKng_Fg = "+"
                                        If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA < 0 Then blnWarning = True   ' 警告対象
                                        If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN < 0 Then blnWarning = True   ' 警告対象
                                    Else
                                        strKng_Fg = "-"
                                        If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA > 0 Then blnWarning = True   ' 警告対象
                                        If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN > 0 Then blnWarning = True   ' 警告対象
                                    End If
                                Case Else ' 金額/原価 符号フラグ=0の場合は表示のみで入力不可
                                    strKng_Fg = "0"
                                    If bolEditable原価 AndAlso m_MitNew.Bd(i).GENKA <> 0 Then blnWarning = True   ' 警告対象
                                    If bolEditable金額 AndAlso m_MitNew.Bd(i).KIN <> 0 Then blnWarning = True   ' 警告対象
                            End Select
                        End If

                        ' One dialog per record covers all sign violations and points at the
                        ' slip-kind cell. Yes clears the outputs and the loop continues with the
                        ' remaining checks for this record.
                        If blnWarning Then
                            '-- 警告対象の場合
                            PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.DENKU_RM).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                            Me.Enabled = True : HideEditor(False) : spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            rtn = MessageBox.Show("伝区が " & m_DenkuMit(intCurDenkuIdx).DENKU_RM & " の場合、" & _
                                                  "通常は" & vbCrLf & vbCrLf & _
                                                  "   数量＝ " & strSur_Fg & " 、単価･原単価＝ " & strTan_Fg & " 、金額･原価＝ " & strKng_Fg & vbCrLf & vbCrLf & _
                                                  "で入力しておく必要があります。" & _
                                                  "（行No＝" & m_MitNew.Bd(i).LINE_NO & "）" & vbCrLf & _
                                                  "このまま続行してもよろしいですか？", C_GAMEN_NAME, _
                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                  MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If rtn = Windows.Forms.DialogResult.Yes Then
                                PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""  ' 表示を移動しない
                            Else
                                PO_ErrMsg = "" : Exit Try
                            End If
                        End If
                    End If

                    '-- 原価の存在チェック（原価<金額）
                    Select Case Trim(m_MitNew.Bd(i).DENKU_CD)
                        ' The cost-over-amount check applies only to kind C10. Setting
                        ' gunyCHECK_GENKAWARE to 0 turns it off, Warning asks the user, and any
                        ' other non-zero value is a hard error.
                        Case "C10"         ' 施工のみ
                            If gunyCHECK_GENKAWARE <> 0 Then
                                ' Absolute values are compared, so the sign does not matter. For
                                ' example, GENKA -1200 against KIN 1000 gives 1200 > 1000 and
                                ' triggers the check.
                                If Math.Abs(m_MitNew.Bd(i).GENKA) > Math.Abs(m_MitNew.Bd(i).KIN) Then
                                    If gunyCHECK_GENKAWARE = FKDef.genmCheck3Type.Warning Then
                                        PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.GENKA).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                        Me.Enabled = True : HideEditor(False) : spd1.Focus()
                                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                        rtn = MessageBox.Show("見積原価が見積金額を超えています。" & "（行No＝" & m_MitNew.Bd(i).LINE_NO & "）" & vbCrLf & _
                                                                "このまま続行してもよろしいですか？", C_GAMEN_NAME, _
                                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                                MessageBoxDefaultButton.Button2)
                                        Me.Enabled = False
                                        PO_ErrMsg = ""
                                        If rtn = Windows.Forms.DialogResult.Yes Then
                                            PO_ErrRow = -1 : PO_ErrCol = -1 ' 表示を移動しない
                                            ' Continue For moves on to the next record. Since this
                                            ' is the last check for a record, the effect is the
                                            ' same as finishing the iteration.
                                            Continue For
                                        Else
                                            Exit Try
                                        End If
                                    Else
                                        PO_ErrRow = R1 + m_SpdInfo.Fld(fldId.GENKA).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                        PO_ErrMsg = "見積原価が見積金額を超えています。" & "（行No＝" & m_MitNew.Bd(i).LINE_NO & "）"
                                        Exit Try
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next

            '-- 明細0行のエラーチェック
            If m_BdTotal.LineCnt = 0 Then
                ' The line-count checks come after the loop, so row-level problems are reported
                ' first. The count comes from m_BdTotal.LineCnt, not from Bd.Count; when it is
                ' zero, the error points at the first record's product cell.
                PO_ErrRow = 0 + m_SpdInfo.Fld(fldId.HIN_CD).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                ' In any mode other than add, the message also explains that an empty slip must be
                ' removed through delete mode rather than by saving it with no lines.
                If m_Mode <> MyMode.Add_2 Then  ' Mode.Add以外
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                Exit Try
            End If

            '-- 明細255行超過のエラーチェック
            If m_BdTotal.LineCnt > 255 Then
                ' Exactly 255 lines are allowed. Above that, the error points at the slip-kind
                ' cell of the last record block.
                PO_ErrRow = (m_MitNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.DENKU_RM).Dan : PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                PO_ErrMsg = "明細が" & 255 & "行を超えています。" : Exit Try
            End If

            '------------------------------------------------------------------------------------------------------
            '-- エラーなし
            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message appends its declaring
            ' type and name to the exception text. The result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name

        End Try
    End Function

#End Region

#Region "BackgroundWorkerイベント処理"

    ''' <summary>
    ''' Runs on the worker thread and touches no controls. It reads m_BgKousin.TaskType, which must
    ''' be set before the worker starts, and records the outcome in m_BgKousin.Result for the
    ''' completion handling to read.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        '-- 実処理
        Dim rtn As Integer
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                ' For an insert, 0 means Ok and any other code means Err. There is no separate
                ' classification here for codes that update and delete treat specially.
                rtn = m_clsMit.InsertOneDenpyo(m_MitNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                If rtn = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                    ' The confirmation text carries m_MitNew.MIT_NO as read after the insert call,
                    ' but only when the setting Kinou_ItemValue(1) is on; otherwise it is cleared.
                    If g_Settei.Kinou_ItemValue(1) Then
                        '-- 採番設定あり
                        m_BgKousin.DenNoMsg = "見積No[" & m_MitNew.MIT_NO & "]で登録しました。"
                    Else
                        '-- 採番設定なし
                        m_BgKousin.DenNoMsg = ""
                    End If
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataUpdate
                rtn = m_clsMit.UpdateOneDenpyo(m_MitNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                ' Codes -150 and -100 are reported as Warikomi rather than Err, so the completion
                ' side can handle them apart from other failures.
                If rtn = -150 OrElse rtn = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf rtn = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataDelete
                ' The delete works from m_MitOld, the slip as originally loaded, not from the
                ' edited m_MitNew. Its result codes are classified the same way as for an update.
                rtn = m_clsMit.DeleteOneDenpyo(m_MitOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                If rtn = -150 OrElse rtn = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf rtn = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

        End Select

    End Sub

    ''' <summary>
    ''' No progress is reported; the handler is empty.
    ''' </summary>
    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes. The handler itself reads neither e nor m_BgKousin; it only
    ''' raises the form's notification, which ends the screen lock and the wait cursor.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        ' イベント側（Mainフォーム側）へイベントで通知  → 画面ロック＆時計カーソルオンを抜ける
        RaiseEvent_AfterBgwKousin()

    End Sub

#End Region

End Class
