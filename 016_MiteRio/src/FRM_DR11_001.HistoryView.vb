' Partial form class that holds the history-browsing helpers. They compare two header records and
' their detail lines field by field, format numeric labels and the tax-category label, and build
' the columns and rows for a document-number selection list shown through FK05.ShowSansyo.
' RefreshRireki is the hub: it reads m_Rireki(m_nRirekiPos), calls SetZeiKbnText, SetSpdFromList
' and SetNumericLabelText, and then sets the navigation button fonts from the position. That
' position must index an existing entry before the refresh is called. Failures come back as a
' nonzero code together with a message string; only the selection list shows its own message box.
Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

#Region "履歴照会"

    ''' <summary>
    ''' ２レコードの比較
    ''' </summary>
    ''' <returns>  0:一致
    ''' 非0:不一致 or エラー
    ''' </returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As typHd, ByRef PI_OneHd2 As typHd, ByRef PO_ErrMsg As String) As Integer

        ' The result starts at 50, so any Exit Try on the first differing field leaves 50 as the
        ' mismatch code. Only reaching the end sets 0, and an exception sets -255, so a caller can
        ' tell a mismatch from a failure.
        CompareDataList = 50
        Dim nRet As Integer

        Try
            ' Cleared first so the caller gets an empty message for both a match and a mismatch;
            ' only the Catch fills it.
            PO_ErrMsg = ""

            ' Fields are compared in a fixed order and the first difference ends the comparison; a
            ' field of typHd that is not named in this block never affects the result.
            With PI_OneHd1
                '不一致
                If .DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
                If .SIME_YMD <> PI_OneHd2.SIME_YMD Then Exit Try
                '不一致
                If .KEIJO_FL <> PI_OneHd2.KEIJO_FL Then Exit Try
                '不一致
                If .TOKSK_NM1 <> PI_OneHd2.TOKSK_NM1 Then Exit Try
                If .TOKSK_NM2 <> PI_OneHd2.TOKSK_NM2 Then Exit Try
                '不一致
                If .GENBA_CD <> PI_OneHd2.GENBA_CD Then Exit Try
                If .GENBA_NM1 <> PI_OneHd2.GENBA_NM1 Then Exit Try
                If .GENBA_NM2 <> PI_OneHd2.GENBA_NM2 Then Exit Try
                '不一致
                If .POST_NO <> PI_OneHd2.POST_NO Then Exit Try
                If .ADR1 <> PI_OneHd2.ADR1 Then Exit Try
                If .ADR2 <> PI_OneHd2.ADR2 Then Exit Try
                If .TELNO <> PI_OneHd2.TELNO Then Exit Try
                If .HAIT_YMD <> PI_OneHd2.HAIT_YMD Then Exit Try
                If .HAIT_TIME <> PI_OneHd2.HAIT_TIME Then Exit Try
                If .GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
                '不一致
                If .GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
                If .TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
                If .TOKSK_TNO <> PI_OneHd2.TOKSK_TNO Then Exit Try
                If .TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
                If .JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
                If .KENMEI <> PI_OneHd2.KENMEI Then Exit Try
                If .TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
                If .TEKI_NM <> PI_OneHd2.TEKI_NM Then Exit Try
                If .MEMO <> PI_OneHd2.MEMO Then Exit Try
                '不一致
                If .ArariGak <> PI_OneHd2.ArariGak Then Exit Try
                If .ArariRit <> PI_OneHd2.ArariRit Then Exit Try
                '賃貸
                If .Rental_Sum <> PI_OneHd2.Rental_Sum Then Exit Try
                'その他
                If .Other_Sum <> PI_OneHd2.Other_Sum Then Exit Try
                '基本
                If .Kihon_Sum <> PI_OneHd2.Kihon_Sum Then Exit Try
                '消費税
                If .ZEIOFF_Sum <> PI_OneHd2.ZEIOFF_Sum Then Exit Try

                '消費税
                If .ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
                '合計
                If .GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try

                '明細部
                If .Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
                ' The line counts are already known to be equal here, so PI_OneHd2.Bd(nRet) stays
                ' in range. Lines are matched by position, so the same lines in a different order
                ' count as a mismatch. nRet serves only as the loop index, not as a return code.
                For nRet = 0 To .Bd.Count - 1
                    '不一致
                    With .Bd(nRet)
                        ' Inside this With, the dot refers to the first record's detail line,
                        ' while the second record's line is reached by the same index; with nRet =
                        ' 2 both sides read the third element.
                        If .LINE_NO <> PI_OneHd2.Bd(nRet).LINE_NO Then Exit Try
                        '不一致
                        If .DENKU_CD <> PI_OneHd2.Bd(nRet).DENKU_CD Then Exit Try
                        If .HIN_CD <> PI_OneHd2.Bd(nRet).HIN_CD Then Exit Try
                        If .HIN_NM1 <> PI_OneHd2.Bd(nRet).HIN_NM1 Then Exit Try
                        If .KIKAKU <> PI_OneHd2.Bd(nRet).KIKAKU Then Exit Try
                        If .SOUKO_CD <> PI_OneHd2.Bd(nRet).SOUKO_CD Then Exit Try
                        '不一致
                        If .SUR <> PI_OneHd2.Bd(nRet).SUR Then Exit Try
                        If .TANI_NM <> PI_OneHd2.Bd(nRet).TANI_NM Then Exit Try
                        '不一致
                        If .HIN_SYU_CD <> PI_OneHd2.Bd(nRet).HIN_SYU_CD Then Exit Try
                        '不一致
                        If .KIKAN_FROM <> PI_OneHd2.Bd(nRet).KIKAN_FROM Then Exit Try
                        If .KIKAN_TO <> PI_OneHd2.Bd(nRet).KIKAN_TO Then Exit Try
                        '不一致
                        If .HAIT_KBN <> PI_OneHd2.Bd(nRet).HAIT_KBN Then Exit Try
                        '不一致
                        If .TUKISU <> PI_OneHd2.Bd(nRet).TUKISU Then Exit Try
                        If .NISSU <> PI_OneHd2.Bd(nRet).NISSU Then Exit Try
                        '不一致
                        If .GENTANKA <> PI_OneHd2.Bd(nRet).GENTANKA Then Exit Try
                        If .TANKA <> PI_OneHd2.Bd(nRet).TANKA Then Exit Try
                        If .GENKA <> PI_OneHd2.Bd(nRet).GENKA Then Exit Try
                        If .KIN <> PI_OneHd2.Bd(nRet).KIN Then Exit Try
                        '不一致
                        If .KihonLine.GENTANKA <> PI_OneHd2.Bd(nRet).KihonLine.GENTANKA Then Exit Try
                        If .KihonLine.GENKA <> PI_OneHd2.Bd(nRet).KihonLine.GENKA Then Exit Try
                        If .KihonLine.TANKA <> PI_OneHd2.Bd(nRet).KihonLine.TANKA Then Exit Try
                        If .KihonLine.KIN <> PI_OneHd2.Bd(nRet).KihonLine.KIN Then Exit Try
                        '不一致
                        If .SIRSK_CD <> PI_OneHd2.Bd(nRet).SIRSK_CD Then Exit Try
                        If .BIKOU <> PI_OneHd2.Bd(nRet).BIKOU Then Exit Try
                        If .IDLE_NISSU <> PI_OneHd2.Bd(nRet).IDLE_NISSU Then Exit Try
                        If .KensyuHinCd <> PI_OneHd2.Bd(nRet).KensyuHinCd Then Exit Try
                        If .KensyuHinNm <> PI_OneHd2.Bd(nRet).KensyuHinNm Then Exit Try
                        '不一致
                        If .CHECK_MK <> PI_OneHd2.Bd(nRet).CHECK_MK Then Exit Try
                        '不一致
                        If .KAZEI_CD <> PI_OneHd2.Bd(nRet).KAZEI_CD Then Exit Try
                    End With
                Next
            End With

            ' Reached only when every listed header field, the line count and every listed detail
            ' field are equal.
            CompareDataList = 0

        Catch ex As Exception
            ' GetFrame(0) of a freshly built StackTrace is this method itself, so the message ends
            ' with the declaring type and the method name.
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
            ' -255 separates an exception from a plain mismatch (50); PO_ErrMsg carries the
            ' exception text.
            CompareDataList = -255
        End Try

    End Function

    ''' <summary>
    ''' 数値(または文字列)項目表示(ラベル)
    ''' </summary>
    ''' <param name="PI_Label">ラベルコントロール</param>
    ''' <param name="PI_Value">設定値</param>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' A missing label is ignored and nothing is changed.
        If PI_Label Is Nothing Then Return

        With PI_Label
            ' Negative numbers show red, and everything else, non-numeric values included, shows
            ' black. AndAlso keeps CDec from running on a non-numeric value; for example, -1200
            ' gives red "-1,200".
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' Cleared first so that a non-numeric value leaves the label blank instead of keeping
            ' the text from the previously shown record.
            .Text = ""

            If IsNumeric(PI_Value) Then
                ' The format is chosen by comparing control names, so the two special cases apply
                ' only when the label passed in has the same Name as lblArariRitu or lblJurSum.
                Select Case PI_Label.Name
                    Case lblArariRitu.Name
                        ' CInt rounds halves to even, so 12.5 shows "12%" and 13.5 shows "14%".
                        .Text = CInt(PI_Value) & "%"

                    Case lblJurSum.Name
                        ' The decimal places follow the display format held in FK01, so this label
                        ' can show fractions where the others cannot.
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)

                    Case Else
                        ' Whole number with thousands separators; 1234567.6 shows "1,234,568".
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If

        End With
    End Sub

    ''' <summary>
    ''' 外税区分表示領域の設定
    ''' </summary>
    Private Sub SetZeiKbnText(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)

        Dim strBuff As String

        strBuff = ""
        ' The label is built from two parts joined by a full-width dash: the sales type, then the
        ' tax treatment. Kake with DenSoto gives "掛売上－伝票毎外税". An unknown sales type becomes six
        ' spaces so the dash keeps roughly its place.
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                strBuff = "掛売上"
            Case FKDef.genmGenKakeFl.Cash
                strBuff = "現金売"
            Case Else
                strBuff = "      "
        End Select

        strBuff &= "－"
        ' Any tax flag other than the two external-tax values falls through to the last caption.
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                strBuff &= "請求時外税"
            Case FKDef.genmTaxProcFl.DenSoto
                strBuff &= "伝票毎外税"
            Case Else
                strBuff &= "不課税"
        End Select
        lblZeiKbn.Text = strBuff
    End Sub

    ''' <summary>
    ''' 売上伝票から伝票NO検索
    ''' </summary>
    ''' <param name="PI_DataLst">検索データリスト</param>
    ''' <param name="PO_SelIdx">選択行IDX</param>
    ''' <returns>0:正常
    '''         -255:取消 or エラー</returns>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Uri.gtypFK03Uri), ByRef PO_SelIdx As Integer) As Integer

        ' Starts at -255, so both an exception and a nonzero result from FK05.ShowSansyo return
        ' -255; only a completed selection returns 0.
        ShowSansyoForDenNo = -255
        Dim strErrMsg As String
        strErrMsg = ""

        Dim typColWk As FK05.gtypFK05ColStyles
        typColWk = New FK05.gtypFK05ColStyles

        Dim lstDataWk As New List(Of FK05.gtypFK05Data)
        Dim typItem As FK05.gtypFK05Data
        ' The single typItem is re-initialized at the start of each row, so fields from the
        ' previous row never carry into the next one.
        typItem = New FK05.gtypFK05Data

        Try
            ' Reset before the dialog opens. Rows are added one per element in the same order as
            ' PI_DataLst, so a row position matches the element index.
            PO_SelIdx = 0
            '初期化
            typColWk.Initialize()

            '■■■ 一覧部 ■■■
            With typColWk
                .FrozenColCnt = 4
                '行番号
                With .Col_0
                    .Title = "データNo"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    ' Width 0 with Visible True keeps the data number in every row but gives its
                    ' column no width.
                    .Width = 0
                    .Visible = True
                End With
                With .Col_1
                    .Title = "削除"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 40
                    .Visible = True
                End With
                With .Col_2
                    .Title = "伝票No"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With
                With .Col_3
                    .Title = "売上日"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 80
                    .Visible = True
                End With
                With .Col_4
                    .Title = "計上"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 40
                    .Visible = True
                End With
                With .Col_5
                    .Title = "受注No"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With
                With .Col_6
                    .Title = "件名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 200
                    .Visible = True
                End With
                With .Col_7
                    .Title = "得意先名１"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
                With .Col_8
                    .Title = "現場名１"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
            End With

            '■■■ データセット ■■■
            With lstDataWk
                .Clear()

                For intCnt As Integer = 0 To PI_DataLst.Count - 1

                    typItem.Initialize()

                    typItem.Fld_0 = CStr(PI_DataLst(intCnt).DATA_NO)
                    ' A Delete log entry shows a filled square in the delete column; every other
                    ' log kind shows a hollow one.
                    If PI_DataLst(intCnt).LOG_FL = FKDef.genmLogKbn.Delete Then
                        typItem.Fld_1 = "■"
                    Else
                        typItem.Fld_1 = "□"
                    End If
                    typItem.Fld_2 = CStr(PI_DataLst(intCnt).DEN_NO)
                    '
                    typItem.Fld_3 = PI_DataLst(intCnt).DEN_YMD
                    ' Only 8-character dates are reformatted with slashes; any other length, empty
                    ' included, is shown as stored.
                    If typItem.Fld_3.Length = 8 Then
                        typItem.Fld_3 = Com06.ToYMDFormat(typItem.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' A filled square marks a record whose posting flag is Sumi.
                    If PI_DataLst(intCnt).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        typItem.Fld_4 = "■"
                    Else
                        typItem.Fld_4 = "□"
                    End If

                    typItem.Fld_5 = PI_DataLst(intCnt).JYU_NO
                    typItem.Fld_6 = PI_DataLst(intCnt).KENMEI
                    typItem.Fld_7 = PI_DataLst(intCnt).TOKSK_NM1
                    typItem.Fld_8 = PI_DataLst(intCnt).GENBA_NM1
                    .Add(typItem)
                Next
            End With


            '明細部表示
            Dim intRet As Integer = FK05.ShowSansyo(Me, "伝票No", typColWk, lstDataWk, PO_SelIdx)
            If intRet <> 0 Then Exit Try

            Return 0

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            ' The box appears only when the Catch set a message. A nonzero dialog result leaves
            ' strErrMsg empty, so the method returns -255 without a message.
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 履歴情報再表示
    ''' </summary>
    ''' <returns> 0:正常
    ''' 非0:例外発生
    ''' </returns>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer

        ' This default is returned for an exception and also when SetSpdFromList fails; in that
        ' case its message reaches the caller through PO_ErrMsg.
        RefreshRireki = -255

        Try
            PO_ErrMsg = ""

            ' If m_nRirekiPos is not a valid index into m_Rireki, this indexing throws, and the
            ' Catch returns -255 with the message.
            With m_Rireki(m_nRirekiPos)
                ' The first matching test wins. A non-empty return date beats the import,
                ' continuation and shipment flags, so a record with HENK_YMD set and IMPORT_FL = 1
                ' shows "返却伝票".
                If .HENK_YMD <> "" Then
                    lblDenpyoSyu.Text = "返却伝票"
                ElseIf .IMPORT_FL <> 0 Then
                    lblDenpyoSyu.Text = "インポート"
                ElseIf .KEIZOKU_FL = 1 Then
                    lblDenpyoSyu.Text = "継続伝票"
                ElseIf .JDATA_NO <> 0 Then
                    lblDenpyoSyu.Text = "出荷伝票"
                Else
                    lblDenpyoSyu.Text = ""
                End If

                lblJyuNo.Text = .JYU_NO
                lblKensyuNo.Text = .KENSYU_NO

                '外税区分表示領域設定
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

                ' CBool makes any nonzero KEIJO_FL checked.
                chkKeijoFl.Checked = CBool(.KEIJO_FL)

                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' The closing date first passes through Com06_99toDD, which the document date does
                ' not.
                lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                lblGenbaCd.Text = m_Rireki(m_nRirekiPos).GENBA_CD
                lblGenbaNm1.Text = m_Rireki(m_nRirekiPos).GENBA_NM1
                lblGenbaNm2.Text = m_Rireki(m_nRirekiPos).GENBA_NM2
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblTelNo.Text = .TELNO
                lblGotantou.Text = .GOTANTOU
                Dim wDate As Date
                ' A blank delivery date leaves the label empty. Otherwise the date uses invariant
                ' yyyy/MM/dd, followed by the weekday in parentheses formatted with the current
                ' culture.
                If .HAIT_YMD.Trim <> "" Then
                    wDate = Com06.Com06_ToDate(.HAIT_YMD, Com06.DATESTR_TYPE.YMD)
                    lblHaitYmd.Text = wDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                                wDate.ToString("(ddd)")
                Else
                    lblHaitYmd.Text = ""
                End If
                lblHaitTime.Text = .HAIT_TIME

                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblTokskTno.Text = .TOKSK_TNO
                lblKenmei.Text = .KENMEI

                lblTekiCd.Text = .TEKI_CD
                lblTekiNm.Text = .TEKI_NM

                ' g_sMemo is replaced on every refresh with the memo of the version being
                ' shown.
                g_sMemo = .MEMO
                ' A memo holding only whitespace counts as none on the button, while lblMemo still
                ' receives the raw text.
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                lblMemo.Text = .MEMO
            End With

            '明細表示
            nRet = SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, PO_ErrMsg)
            If nRet <> 0 Then Exit Try

            With m_Rireki(m_nRirekiPos)
                SetNumericLabelText(lblArariGak, .ArariGak)
                SetNumericLabelText(lblArariRitu, .ArariRit)
                SetNumericLabelText(lblRentalSum, .Rental_Sum)
                SetNumericLabelText(lblOtherSum, .Other_Sum)
                SetNumericLabelText(lblKihonSum, .Kihon_Sum)
                SetNumericLabelText(lblZeiOffSum, .ZEIOFF_Sum)

                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)
                ' The tax total and its title are visible only for per-document external tax. In
                ' every other case lblZeiSum still receives the value but stays hidden.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(lblGokeiKin, .GokeiKin)

                SetNumericLabelText(lblJurSum, .Jur_Sum)
            End With

            ' The position is shown 1-based: index 0 displays "1".
            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)
            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD
            With lblLogFl
                ' LOG_FL chooses both the caption and the colour; an unknown value shows "(不明)" in
                ' black.
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.CurRec '現在
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Bold marks a direction that still has entries. With three entries at position 0,
            ' first and previous are plain while next and last are bold; at position 2 it is the
            ' reverse.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If
            ' With a single entry, both comparisons fail, so all four buttons are plain.
            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            Return 0

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        End Try

    End Function

#End Region

End Class
