Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

#Region "改頁"

    ''' <summary>
    ''' Ends the page and starts a breakdown page or a cover page. The first cover page of an
    ''' invoice (PI_n = 0) also prints the cover's body: site totals, billing-time tax, totals by
    ''' rate and, when set to print, payments.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_type As topPageType, ByVal PI_n As Integer) As Integer
        ' Every failure path returns -255. A message is shown only when one of the cover sub-steps
        ' has left text in msg.
        Dim msg As String = ""
        ' A breakdown page only starts the sheet, sets page number and heading, and prints the
        ' customer name. None of the cover-page work below runs for it.
        If PI_type = topPageType.Utiwake Then
            ' Cover and breakdown pages share this one counter. A breakdown page that follows
            ' cover page 1 therefore becomes page 2.
            m_SeiqNow.pageNo += 1
            StartPage(If(m_nowDocNm = C_DOCUMENT_TITLE_HIKAE, C_XLS_SHEET_NM_HIKAE_UTI, C_XLS_SHEET_NM_UTI), C_DSN_MEISAI_CNT_UTI, m_SeiqNow.SeqskCd, m_SeiqNow.pageNo)
            XlsxReport1.Cell("**得意先名").Value = m_SeiqNow.mstTokskNm
            Return 0
        End If
        ' Each cover page reprints the header and the amounts.
        If MakeNewPage_Kagami() < 0 Then Return -255
        ' With a nonzero PI_n, the cover is only a continuation. Totals are gathered and printed
        ' only for the first cover (PI_n = 0), so they are not counted twice.
        If PI_n <> 0 Then Return 0
        ' Sales rows and tax rows of this billing party are added into the per-rate totals first,
        ' so those totals are complete before Print_ZeiritGokei runs.
        For Each tbl As String In {"SeqUriage", "SeqZei"}
            For Each dr As DataRow In m_dsFK26_Seqsyo.Tables(tbl).Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd & "'")
                AddToTotalByZeirit(CStr(dr("KAZEI_CD")), CStr(dr("KAZEI_RM")), CInt(dr("ZEIRIT")), CDec(dr("KIN")), CDec(dr("ZEIOFF")), CDec(dr("IKKATUZEI")))
            Next
        Next
        ' OrElse stops at the first step that fails, so later blocks stay unprinted. When
        ' injiNykMei is False, AndAlso skips the payment step and counts it as passed.
        If MakeNewPage_Kagami_GenbaKei(msg) < 0 OrElse MakeNewPage_Kagami_SeiqZei(msg) < 0 OrElse
           Print_ZeiritGokei() < 0 OrElse (m_Joken.injiNykMei AndAlso MakeNewPage_Kagami_NyukinMei(msg) < 0) Then
            If msg <> "" Then MessageBox.Show(msg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>Starts a cover page: addressee, issuer and the invoice's amounts.</summary>
    Private Function MakeNewPage_Kagami() As Integer
        m_SeiqNow.pageNo += 1
        Dim dr As DataRow = StartPage(If(m_nowDocNm = C_DOCUMENT_TITLE_HIKAE, C_XLS_SHEET_NM_HIKAE, C_XLS_SHEET_NM_SEI), C_DSN_MEISAI_CNT, m_SeiqNow.SeqskCd, m_SeiqNow.pageNo)
        With XlsxReport1
            If m_Joken.injiSeqskAdr Then
                .Cell("**郵便番号").Value = "〒" & CStr(dr("SEQSK_POST_NO")).Trim
                .Cell("**住所１").Value = dr("SEQSK_ADR1")
                .Cell("**住所２").Value = dr("SEQSK_ADR2")
            End If
            .Cell("**会社名").Value = dr("KAISYA_NM")
            .Cell("**会社住所").Value = "〒" & CStr(dr("KAISYA_POST_NO")).Trim & " " & CStr(dr("KAISYA_ADR1")).Trim & CStr(dr("KAISYA_ADR2")).Trim
            .Cell("**会社TEL").Value = "TEL " & CStr(dr("KAISYA_TELNO")).Trim & "  FAX " & CStr(dr("KAISYA_FAXNO")).Trim
            .Cell("**事業所名").Value = dr("JIGYOU_NM")
            For i As Integer = 1 To 3
                ' StrConv Wide turns "1" into full-width "１", to match cell names such as
                ' "**印字文字１".
                .Cell("**印字文字" & StrConv(CStr(i), VbStrConv.Wide)).Value = dr("PRINT_MOJI" & i)
            Next
            For i As Integer = 1 To 4
                ' An account whose name is blank leaves its cell empty. For example, a blank
                ' KOZA_NM_2 skips "**口座２".
                If CStr(dr("KOZA_NM_" & i)).Trim <> "" Then .Cell("**口座" & StrConv(CStr(i), VbStrConv.Wide)).Value = dr("KOZA_NM_" & i) & " " & dr("KOZA_SYU_" & i) & " " & dr("KOZA_NO_" & i)
            Next
            If m_Joken.injiTaxInvoiceNo Then .Cell("**登録番号").Value = "登録番号 " & CStr(dr("TAXINVOICE_NO")).Trim
            If m_Joken.injiTokskTanNm Then .Cell("**担当者名").Value = dr("TAN_NM")
            ' When gokeiUriOnly is set, the previous-balance, payment, adjustment and carry-over
            ' cells stay blank.
            If m_Joken.gokeiUriOnly = False Then
                .Cell("**前回請求額").Value = ToCurrency(_seqskRow("ZENZAN"))
                .Cell("**御入金額").Value = ToCurrency(_seqskRow("NYU_KIN"))
                .Cell("**調整額").Value = ToCurrency(_seqskRow("NYU_TYOSEI"))
                .Cell("**差引繰越額").Value = ToCurrency(_seqskRow("KURIKOSI"))
            End If
            ' The pre-tax sales figure is derived from two columns. For example, URI_KIN 11,000
            ' minus IKKATUZEI 1,000 prints 10,000.
            .Cell("**御買上額税抜").Value = ToCurrency(CDec(_seqskRow("URI_KIN")) - CDec(_seqskRow("IKKATUZEI")))
            .Cell("**消費税").Value = ToCurrency(_seqskRow("IKKATUZEI"))
            .Cell("**今回御買上額").Value = ToCurrency(_seqskRow("URI_KIN"))
            .Cell("**今回御請求額").Value = ToCurrency(_seqskRow("KONZAN"))
        End With
        Return 0
    End Function

    ''' <summary>Starts a page of the summary invoice of one payment group; PI_dr are the group's invoices.</summary>
    Private Function MakeNewPage_GokeiSeq(ByVal PI_PageNo As Integer, ByRef PI_dr() As DataRow) As Integer
        ' The first row of PI_dr supplies the billing code and the group, so an empty array throws
        ' here.
        StartPage(If(m_nowDocNm = C_DOCUMENT_TITLE_HIKAE, C_XLS_SHEET_NM_GOKEI_HIKAE, C_XLS_SHEET_NM_GOKEI_SEI), C_DSN_MEISAI_CNT_GOKEI_SEQ, CStr(PI_dr(0)("SEQSK_CD")), PI_PageNo)
        XlsxReport1.Cell("**入金グループ").Value = PI_dr(0)("NYUKIN_GRP_KBN")
        ' The group total is the sum of KONZAN over every invoice in PI_dr.
        XlsxReport1.Cell("**合計請求額").Value = ToCurrency(PI_dr.Sum(Function(r) CDec(r("KONZAN"))))
        Return 0
    End Function

    ''' <summary>Ends the page, starts the next on the sheet, resets the line counters and prints the heading all sheets carry.</summary>
    Private Function StartPage(ByVal PI_sheet As String, ByVal PI_meisaiCnt As Integer, ByVal PI_seqskCd As String, ByVal PI_PageNo As Integer) As DataRow
        ' Taking (0) throws when SeqInfo has no row for the code. The exception is not caught in
        ' this method.
        Dim dr As DataRow = m_dsFK26_Seqsyo.Tables("SeqInfo").Select("SEQSK_CD = '" & PI_seqskCd & "'")(0)
        With XlsxReport1
            ' The current page is ended before the next is started on the chosen sheet.
            .Page.End()
            .Page.Start(PI_sheet, "1")
            ' The line counters restart for each page. Print_MeisaiUriLease compares meisaiCnt
            ' with m_design_meisaiCnt + 1 to decide the breakdown page break.
            m_design_meisaiCnt = PI_meisaiCnt
            m_SeiqNow.cy = 0
            m_SeiqNow.meisaiCnt = 1
            .Cell("**頁").Value = PI_PageNo
            ' The outer Trim drops the spaces left by blank parts. For example, "A" with an empty
            ' second name and honorific prints as "A".
            .Cell("**請求先名").Value = (CStr(dr("SEQSK_NM1")).Trim & " " & CStr(dr("SEQSK_NM2")).Trim & " " & CStr(dr("SEQSK_KEISYO_NM")).Trim).Trim
            .Cell("**締切日").Value = Com06_DayFmt(m_Joken.SimeYmd)
            If m_Joken.injiHakkoYmd Then .Cell("**発行日").Value = Com06_DayFmt(m_Joken.HakkoYmd)
        End With
        Return dr
    End Function

#End Region

End Class
