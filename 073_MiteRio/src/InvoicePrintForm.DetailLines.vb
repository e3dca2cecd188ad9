' Writes the body rows of an invoice sheet through XlsxReport1: sales detail lines, payment lines
' with their header and total, and site and customer subtotal lines, one or more rows per call.
' Each method writes at row m_SeiqNow.cy and advances with m_SeiqNow.MeisaiCountUp. Most methods
' first compare meisaiCnt with m_design_meisaiCnt + 1 and call MakeNewPage when they match.
' Running totals live in m_SeiqNow: payment rows add to NyukinKei, and each total method prints
' its sums and then zeroes them, so detail rows must come before the total that prints them. Each
' method returns 0 on success and -255 on failure.
Option Strict Off
Option Explicit On

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

#Region "<クラス内定数定義>"
#End Region

#Region "<クラス内Private変数定義>"
#End Region


#Region "<請求書帳票出力>"
    ''' <summary>
    ''' Fills one sales detail row from PI_dr: date, item text, quantity, unit, unit price, amount,
    ''' remark and a tax label. Unlike the other methods, it skips the page-break check while
    ''' meisaiCnt is still 1, so the first row does not start a new page.
    ''' </summary>
    Private Function Print_MeisaiUriNormal(ByRef PI_dr As DataRow) As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1
                '行超え
                If m_SeiqNow.meisaiCnt <> 1 AndAlso m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If
                '**日付(MM.dd)
                .Cell("**日付", 0, m_SeiqNow.cy).Value = ToYMDFormat(PI_dr.Item("SORT_YMD").ToString, FORMAT_DATE_TYPE.DOT_MD)
                '**品名(原文)＋規格
                If (CType(PI_dr.Item("Kensyu_HIN_NM"), String).Trim & CType(PI_dr.Item("Kensyu_KIKAKU"), String).Trim) <> "" Then
                    ' When the Kensyu fields hold text, both come first, then OUTHIN_NM1 if it is
                    ' not blank, else HIN_NM1. For example, "A", "B", a blank OUTHIN_NM1 and
                    ' HIN_NM1 "C" give "A B C".
                    If CType(PI_dr.Item("OUTHIN_NM1"), String).Trim = "" Then
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("Kensyu_HIN_NM"), String) & " " & CType(PI_dr.Item("Kensyu_KIKAKU"), String) & " " & CType(PI_dr.Item("HIN_NM1"), String)
                    Else
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("Kensyu_HIN_NM"), String) & " " & CType(PI_dr.Item("Kensyu_KIKAKU"), String) & " " & CType(PI_dr.Item("OUTHIN_NM1"), String)
                    End If
                Else
                    ' Without Kensyu text, a non-blank OUTHIN_NM1 replaces HIN_NM1, and KIKAKU is
                    ' appended in place of the Kensyu fields.
                    If CType(PI_dr.Item("OUTHIN_NM1"), String).Trim = "" Then
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("HIN_NM1"), String) & " " & CType(PI_dr.Item("KIKAKU"), String)
                    Else
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("OUTHIN_NM1"), String) & " " & CType(PI_dr.Item("KIKAKU"), String)
                    End If
                End If
                ' DENKU_RM is written to the continuation cell only for DENKU_CD 511 or 512. For
                ' any other code that cell is left unwritten.
                If PI_dr.Item("DENKU_CD").ToString = "511" Or PI_dr.Item("DENKU_CD").ToString = "512" Then '品名の下に現場名を印字する伝票区分の場合
                    .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = PI_dr.Item("DENKU_RM").ToString
                End If
                '**品種
                .Cell("**商品種別", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim
                '**数量
                If CDec(PI_dr.Item("SUR")) <> 0 Then
                    '-0詰め変換（0を"-"へ変換）
                    Select Case m_Joken.SurInjiDecZero
                        ' The whole block is skipped for a zero quantity, so 0 is not printed.
                        ' CDec throws on a non-numeric value, which ends in the Catch below.
                        ' SurInjiDecZero picks the converter, and gKetaSUR_SYOSU_DISP sets the
                        ' decimals shown.
                        Case enmInjiDecimalZero.Zero
                            .Cell("**明細_数量", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            '-0・スペース詰め変換
                        Case enmInjiDecimalZero.Space
                            .Cell("**明細_数量", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                        Case Else
                            '既存処理（スペース詰め）
                            If gKetaSUR_SYOSU_DISP = 0 Then
                                .Cell("**明細_数量", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            Else
                                ' With decimals shown, trailing zeros and then a bare point are
                                ' stripped from the formatted text. So "12.50" becomes "12.5" and
                                ' "12.00" becomes "12". With zero decimals, the text stays as
                                ' formatted.
                                .Cell("**明細_数量", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                            End If
                    End Select
                End If
                '**単位
                .Cell("**明細_単位", 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("TANI_NM"), String).Trim
                '**単価
                If CDec(PI_dr("TANKA")) <> 0 Then
                    '-0詰め変換（0を"-"へ変換）
                    Select Case m_Joken.TankaInjiDecZero
                        ' Unit price uses the same three-way formatting as quantity, driven by
                        ' TankaInjiDecZero and gKetaTANKA_SYOSU_DISP instead. A zero price is left
                        ' unwritten.
                        Case enmInjiDecimalZero.Zero
                            .Cell("**明細_単価", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                            '-0・スペース詰め変換
                        Case enmInjiDecimalZero.Space
                            .Cell("**明細_単価", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                        Case Else
                            '既存処理（スペース詰め）
                            If gKetaTANKA_SYOSU_DISP = 0 Then
                                .Cell("**明細_単価", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                            Else
                                .Cell("**明細_単価", 0, m_SeiqNow.cy).Value = ToCurrency(ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                            End If
                    End Select
                End If
                '**金額
                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(PI_dr("KIN").ToString)
                '**備考
                .Cell("**明細_備考", 0, m_SeiqNow.cy).Value = PI_dr("BIKOU").ToString
                '**区分(課税区分・税率)
                If CInt(PI_dr("ZEIRIT")) <> 0 Then
                    ' A nonzero ZEIRIT, taken through CInt, is appended after KAZEI_RM with a
                    ' percent sign: a rate of 10 gives KAZEI_RM followed by "10%". A zero rate
                    ' prints KAZEI_RM alone.
                    .Cell("**明細_課税+税率", 0, m_SeiqNow.cy).Value = _
                 CType(PI_dr("KAZEI_RM"), String) & CInt(PI_dr("ZEIRIT")) & "%"
                Else
                    .Cell("**明細_課税+税率", 0, m_SeiqNow.cy).Value = CType(PI_dr("KAZEI_RM"), String)
                End If
            End With

            '行カウントup
            m_SeiqNow.MeisaiCountUp()

            Return 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message carries the exception
            ' text plus this method's class and name. Finally shows it only when sMsg was set
            ' here.
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Reached only after an exception. The early return after a failed MakeNewPage also runs
        ' Finally, but sMsg is empty then, so no box appears and the caller just gets -255.
        Return -255
    End Function

    ''' <summary>
    ''' Writes one payment row: date, DENKU_RM and KOZA_NM joined by a space, amount and remark. It
    ''' does not call MakeNewPage itself.
    ''' </summary>
    Private Function Print_MeisaiNyukin(ByRef PI_dr As DataRow) As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1
                .Cell("**現場コード", 0, m_SeiqNow.cy).Value = ToYMDFormat(PI_dr("SORT_YMD").ToString, FORMAT_DATE_TYPE.DOT_MD)
                .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = CStr(PI_dr("DENKU_RM")) & " " & CStr(PI_dr("KOZA_NM"))
                .Cell("**現場税抜", 0, m_SeiqNow.cy).Value = ToCurrency(CStr(PI_dr("KIN")))
                .Cell("**鑑備考", 0, m_SeiqNow.cy).Value = PI_dr("BIKOU").ToString

                ' NyukinKei grows across calls until Print_MeisaiNyukinGokei prints and zeroes it,
                ' so every payment row of a group has to pass through here to be counted.
                m_SeiqNow.NyukinKei += CDec(PI_dr("KIN"))
                m_SeiqNow.MeisaiCountUp()
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Writes the payment header row on a Kagami page, passing 1 to MakeNewPage. When cy is not 0,
    ''' one row is skipped as a spacer. That skip can fill the page, so overflow is checked both
    ''' before and after it. For example, with m_design_meisaiCnt 30 and meisaiCnt 30, the spacer
    ''' takes the count to 31 and the second check starts the new page before the header is written.
    ''' </summary>
    Private Function Print_MeisaiNyukinTop() As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1
                '0行目の時は改行せずに印字
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Kagami, 1) < 0 Then
                        Return -255
                    End If
                End If
                If m_SeiqNow.cy <> 0 Then
                    m_SeiqNow.MeisaiCountUp()
                End If
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Kagami, 1) < 0 Then
                        Return -255
                    End If
                End If
                .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "【 入 金 】"
                '1行使ったので行カウントup
                m_SeiqNow.MeisaiCountUp()
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Writes the payment total row from the NyukinKei built up by Print_MeisaiNyukin, then zeroes
    ''' it so the next payment group starts from 0.
    ''' </summary>
    Private Function Print_MeisaiNyukinGokei() As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1

                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Kagami, 1) < 0 Then
                        Return -255
                    End If
                End If

                .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "【　入 金 計  】"
                .Cell("**現場合計", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.NyukinKei)
                '1行使ったので行カウントup
                m_SeiqNow.MeisaiCountUp()
                ' The reset follows the print; zeroing first would print 0.
                m_SeiqNow.NyukinKei = 0
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Writes the site header row on a Utiwake page. It uses the same spacer-and-recheck steps as
    ''' the payment header, then prints the site name in brackets followed by any idle periods.
    ''' </summary>
    Private Function Print_MeisaiGenbaTop() As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If
                If m_SeiqNow.cy <> 0 Then
                    m_SeiqNow.MeisaiCountUp()
                End If
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If
                ' Selects the idle periods of the current TOKSK_CD and GENBA_CD with IDLE_ON_FL =
                ' 1, earliest IDLE_KIKAN_FROM first. When nothing matches, the suffix stays empty
                ' and no label is added.
                Dim drYukyus() As DataRow = m_dsFK26_Seqsyo.Tables("IdleKikan").Select("TOKSK_CD = '" & m_SeiqNow.TokskCd & "' AND GENBA_CD = '" & m_SeiqNow.GenbaCd & "' AND IDLE_ON_FL = 1 ", "IDLE_KIKAN_FROM ASC ")
                Dim sYukyus As String = ""
                For i As Integer = 0 To drYukyus.Length - 1
                    '２件目以降は「,」をつける
                    If sYukyus.Trim <> "" Then sYukyus &= ","

                    ' Each period becomes FROM～TO in SLASH_MD form, with commas between periods.
                    ' Two rows give "a～b,c～d" before the label is prefixed.
                    sYukyus &= ToYMDFormat(CType(drYukyus(i).Item("IDLE_KIKAN_FROM"), String).Trim, FORMAT_DATE_TYPE.SLASH_MD) & "～" & ToYMDFormat(CType(drYukyus(i).Item("IDLE_KIKAN_TO"), String).Trim, FORMAT_DATE_TYPE.SLASH_MD)
                Next

                If sYukyus.Trim <> "" Then sYukyus = "遊休期間：" & sYukyus

                ' The merge works on an absolute sheet row, C_DSN_START_ROW_UTI plus cy, rather
                ' than the marker-relative cy. Columns E to X of that row are joined so the header
                ' text has the full width.
                Dim cy As Integer = C_DSN_START_ROW_UTI + m_SeiqNow.cy
                .Cell("E" & cy & ":X" & cy).Attr.MergeCells = True
                ' A blank mstGenbaNm gets a fixed placeholder in the brackets. The idle-period
                ' text is appended in both cases.
                If m_SeiqNow.mstGenbaNm.Trim = "" Then
                    .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = "【 (現場指定なし) 】" & sYukyus
                Else
                    .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = "【" & m_SeiqNow.mstGenbaNm & "】" & sYukyus
                End If

                '1行使ったので行カウントup
                m_SeiqNow.MeisaiCountUp()
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Writes the customer total as tokskKeiNuki plus tokskKeiNuki_Kihon, with mstTokskNm in the
    ''' label. It then zeroes the customer totals, the site totals and genbaDenCount, so it belongs
    ''' after the customer's last site total.
    ''' </summary>
    Private Function Print_MeisaiTokskGokei() As Integer

        Dim sMsg As String = ""

        Try

            With XlsxReport1
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If
                .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "【" & m_SeiqNow.mstTokskNm & " 計】"
                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.tokskKeiNuki + m_SeiqNow.tokskKeiNuki_Kihon)

                '1行使ったので行カウントup
                m_SeiqNow.MeisaiCountUp()

                '得意先計のカウンターリセット
                m_SeiqNow.tokskKeiNuki = 0       '得意先計（税抜）
                ' The tax totals are zeroed as well, though this row does not print them.
                m_SeiqNow.tokskKeiZei = 0        '得意先計（消費税）
                m_SeiqNow.tokskKeiNuki_Kihon = 0 '得意先計基本料（税抜）
                m_SeiqNow.tokskKeiZei_Kihon = 0  '得意先計基本料（消費税）

                ' Clearing the site totals here means a new customer's first site starts from 0
                ' even if no site total was printed in between.
                m_SeiqNow.genbaKeiNuki = 0       '現場計（税抜）
                m_SeiqNow.genbaKeiZei = 0        '現場計（消費税）
                m_SeiqNow.genbaKeiNuki_Kihon = 0 '現場計基本料（税抜）
                m_SeiqNow.genbaKeiZei_Kihon = 0  '現場計基本料（消費税）

                m_SeiqNow.genbaDenCount = 0           '現場毎の伝票件数
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Writes the site total. When tokskTaxProcFl is Seqsk and tokskTaxGenbaBetu is chkOn, it
    ''' prints one line per tax class and rate. Otherwise it prints a single line of genbaKeiNuki
    ''' plus genbaKeiNuki_Kihon. In both cases the site totals and genbaDenCount are zeroed
    ''' afterwards.
    ''' </summary>
    Private Function Print_MeisaiGenbaGokei() As Integer

        Dim sMsg As String = ""

        Try
            '現場毎税区分構成（出力する消費税率毎に消費税額を集計するために消費税率の配列を作成）
            If m_SeiqNow.tokskTaxProcFl = genmTaxProcFl.Seqsk AndAlso _
                    m_SeiqNow.tokskTaxGenbaBetu = FKDef.genmTaxGenbaBetu.chkOn Then

                ' Rows of SeqUriage, then SeqZei, for the current SEQSK_CD, TOKSK_CD and GENBA_CD
                ' pass their tax code, name, rate and amounts to AddToTotalByZeirit_genba. Both
                ' tables are handed over before m_genbaZeiByZeirit is read below.
                Dim ryGnbUri() As DataRow = m_dsFK26_Seqsyo.Tables("SeqUriage").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd & "' AND TOKSK_CD = '" & m_SeiqNow.TokskCd & "'" & " AND GENBA_CD = '" & m_SeiqNow.GenbaCd & "'")
                For i As Integer = 0 To ryGnbUri.Length - 1
                    AddToTotalByZeirit_genba(CStr(ryGnbUri(i).Item("KAZEI_CD")), CStr(ryGnbUri(i).Item("KAZEI_RM")), CInt(ryGnbUri(i).Item("ZEIRIT")), CDec(ryGnbUri(i).Item("KIN")), CDec(ryGnbUri(i).Item("ZEIOFF")), CDec(ryGnbUri(i).Item("IKKATUZEI")))
                Next

                Dim ryGnbZei() As DataRow = m_dsFK26_Seqsyo.Tables("SeqZei").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd & "' AND TOKSK_CD = '" & m_SeiqNow.TokskCd & "'" & " AND GENBA_CD = '" & m_SeiqNow.GenbaCd & "'")
                For i As Integer = 0 To ryGnbZei.Length - 1
                    AddToTotalByZeirit_genba(CStr(ryGnbZei(i).Item("KAZEI_CD")), CStr(ryGnbZei(i).Item("KAZEI_RM")), CInt(ryGnbZei(i).Item("ZEIRIT")), CDec(ryGnbZei(i).Item("KIN")), CDec(ryGnbZei(i).Item("ZEIOFF")), CDec(ryGnbZei(i).Item("IKKATUZEI")))
                Next
            End If

            With XlsxReport1
                ' A spacer row is taken before the total, with overflow checked before and after
                ' it. Unlike the header methods, this spacer is taken even when cy is 0.
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If
                '行数カウントUP
                m_SeiqNow.MeisaiCountUp()
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                        Return -255
                    End If
                End If

                If m_SeiqNow.tokskTaxProcFl = genmTaxProcFl.Seqsk AndAlso _
                        m_SeiqNow.tokskTaxGenbaBetu = FKDef.genmTaxGenbaBetu.chkOn Then

                    ' Lines are sorted by TaxClassCode, then ZEIRIT. Each line checks for overflow
                    ' itself because one site can need several rows.
                    Dim resultArray = (From p In m_genbaZeiByZeirit Order By p.TaxClassCode, p.ZEIRIT).ToArray

                    For i As Integer = 0 To resultArray.Count - 1
                        If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                            If MakeNewPage(topPageType.Utiwake, 0) < 0 Then
                                Return -255
                            End If
                        End If
                        Dim sZeiTxt As String
                        ' A zero rate shows TaxClassShortName alone. Otherwise the rate follows
                        ' it, so 8 gives the short name plus " 8%".
                        If resultArray(i).ZEIRIT = 0 Then
                            sZeiTxt = resultArray(i).TaxClassShortName
                        Else
                            sZeiTxt = resultArray(i).TaxClassShortName & " " & resultArray(i).ZEIRIT & "%"
                        End If
                        .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "【　現 場 計(" & sZeiTxt & ")  】"
                        .Cell("**明細_単価", 0, m_SeiqNow.cy).Value = "税抜金額"
                        ' ZEIOFF goes in the amount column, labelled as tax-exclusive. LumpSumTax
                        ' goes in the basic-fee columns, labelled as tax, so those cells carry the
                        ' second figure on this line.
                        .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(resultArray(i).ZEIOFF)

                        .Cell("**明細_基本料単価", 0, m_SeiqNow.cy).Value = "消費税"
                        .Cell("**明細_基本料金額", 0, m_SeiqNow.cy).Value = ToCurrency(resultArray(i).LumpSumTax)

                        m_SeiqNow.MeisaiCountUp()
                    Next

                Else

                    .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "【　現 場 計  】"
                    ' The single line adds regular and basic-fee tax-exclusive totals. The tax
                    ' totals are not printed on it.
                    .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.genbaKeiNuki + m_SeiqNow.genbaKeiNuki_Kihon)
                    '1行使ったので行カウントup
                    m_SeiqNow.MeisaiCountUp()

                End If
                'ワークに入っていた他の現場情報が加算されないように必ずクリア
                m_SeiqNow.genbaKeiNuki = 0       '現場計（税抜）
                m_SeiqNow.genbaKeiZei = 0        '現場計（消費税）
                m_SeiqNow.genbaKeiNuki_Kihon = 0 '現場計基本料（税抜）
                m_SeiqNow.genbaKeiZei_Kihon = 0  '現場計基本料（消費税）

                m_SeiqNow.genbaDenCount = 0           '現場毎の伝票件数
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) : sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return -255
    End Function


#End Region

End Class
