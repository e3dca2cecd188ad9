' Keeps the running print state for one invoice in a structure: the sheet row offset, the slot
' count on the current page, the page number and several subtotals. It writes group heading and
' total rows, per-tax-rate summary rows and a summary list of billing destinations to XlsxReport1.
' Two methods add amounts into per-rate lists that are keyed by rate and tax class. The file also
' reads and writes the form's ini settings and wires the title menu and grid events. m_SeiqNow is
' shared by every print routine and is advanced through MeisaiCountUp. Most routines return 0 on
' success and keep -255 on failure, and a caught exception's message is shown in the Finally
' block.
Imports Definitions

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------

    Partial Private Structure typSeiqInfo
        ''' <summary>
        ''' Initialize assigns a new empty list here instead of clearing the old one, so a list that
        ''' another copy of the structure still references is left untouched.
        ''' </summary>
        Public List_UriToksk As List(Of typSubTokskInfo)         '得意先別の売上明細リスト

        ''' <summary>
        ''' Row offset passed as the third argument of every .Cell call. The count-up methods
        ''' advance it by C_GYOSU or C_GYOSU_GOKEI_SEQ sheet rows for each slot used.
        ''' </summary>
        Public cy As Integer
        ''' <summary>
        ''' One-based number of the next detail slot on the current page. It is compared with
        ''' m_design_meisaiCnt or C_DSN_MEISAI_CNT_GOKEI_SEQ to decide when a page break is needed.
        ''' </summary>
        Public meisaiCnt As Integer
        ''' <summary>
        ''' Initialize sets this to 0. Print_GokeiSeq sets it to 1 and adds one for each extra
        ''' summary page.
        ''' </summary>
        Public pageNo As Integer

        Public SeqskCd As String
        Public TokskCd As String
        Public GenbaCd As String
        Public mstTokskNm As String
        Public mstGenbaNm As String
        ''' <summary>
        ''' After Initialize, the tax flags fall back to SeiqSoto and chkOff.
        ''' </summary>
        Public tokskTaxProcFl As genmTaxProcFl
        Public tokskTaxGenbaBetu As genmTaxGenbaBetu

        Public NyukinKei As Decimal
        Public tokskKeiNuki As Decimal         '得意先計
        Public tokskKeiZei As Decimal
        Public tokskKeiNuki_Kihon As Decimal
        Public tokskKeiZei_Kihon As Decimal

        Public genbaKeiNuki As Decimal
        Public genbaKeiZei As Decimal
        Public genbaKeiNuki_Kihon As Decimal
        Public genbaKeiZei_Kihon As Decimal
        Public genbaDenCount As Decimal
        ''' <summary>
        ''' Print_SeiqMeiBnrGokei prints this value and its _Kihon partner on a group total row.
        ''' </summary>
        Public seqMei_KeiNuki As Decimal     '請求合計
        Public seqMei_KeiZei As Decimal      '請求合計
        Public seqMei_KeiNuki_Kihon As Decimal     '請求合計
        Public seqMei_KeiZei_Kihon As Decimal      '請求合計
        Public seqskKeiNuki As Decimal          '請求先計
        Public seqskKeiZei As Decimal           '請求先計

        ''' <summary>
        ''' Must run before the structure is used, because a default instance has Nothing lists and
        ''' meisaiCnt 0, and the page checks expect a count that starts at 1.
        ''' </summary>
        Public Sub Initialize()
            List_UriToksk = New List(Of typSubTokskInfo)

            Me.cy = 0
            Me.meisaiCnt = 1
            Me.pageNo = 0


            Me.SeqskCd = ""
            Me.TokskCd = ""
            Me.GenbaCd = ""
            Me.mstTokskNm = ""
            Me.mstGenbaNm = ""
            Me.tokskTaxProcFl = genmTaxProcFl.SeiqSoto
            Me.tokskTaxGenbaBetu = genmTaxGenbaBetu.chkOff

            Me.NyukinKei = 0
            Me.tokskKeiNuki = 0
            Me.tokskKeiZei = 0
            Me.tokskKeiNuki_Kihon = 0
            Me.tokskKeiZei_Kihon = 0
            Me.genbaKeiNuki = 0
            Me.genbaKeiZei = 0
            Me.genbaKeiNuki_Kihon = 0
            Me.genbaKeiZei_Kihon = 0
            Me.genbaDenCount = 0
            Me.seqMei_KeiNuki = 0           '請求金額
            Me.seqMei_KeiZei = 0            '請求金額
            Me.seqMei_KeiNuki_Kihon = 0           '請求金額
            Me.seqMei_KeiZei_Kihon = 0            '請求金額
            Me.seqskKeiNuki = 0                '計金額
            Me.seqskKeiZei = 0                 '計金額
        End Sub

        '請求書用明細のカウントアップは、合計行があるため 単純なカウントアップではない
        Public Sub MeisaiCountUp()
            ' cy moves in sheet rows while meisaiCnt moves in slots. Starting from Initialize, two
            ' calls leave cy = 2 * C_GYOSU and meisaiCnt = 3.
            Me.cy += C_GYOSU
            Me.meisaiCnt += 1
        End Sub

        Public Sub MeisaiCountUp_GokeiSeiq()
            ' Summary-list rows take C_GYOSU_GOKEI_SEQ sheet rows each, and the caller labels this
            ' as two lines, but they still use only one slot.
            Me.cy += C_GYOSU_GOKEI_SEQ
            Me.meisaiCnt += 1
        End Sub
    End Structure

#Region "変数"

#End Region

    ''' <summary>
    ''' Writes a bracketed group label. When PI_isGokei is set, it also writes the group's pre-tax
    ''' total, plus the base fee when that is nonzero. The method breaks the page whenever meisaiCnt
    ''' has passed m_design_meisaiCnt and uses exactly one slot for the label.
    ''' </summary>
    Private Function Print_SeiqMeiBnrGokei(ByVal PI_seiqMeiBnr As String, ByVal PI_isGokei As Boolean) As Integer

        Dim wkMsg As String = ""
        Dim wkRet As Integer = -255

        Try


            With XlsxReport1
                '
                If PI_isGokei = False Then
                    ' A heading that is not at row 0 gets one blank spacer slot first. A heading
                    ' at the top of the region is written without a gap.
                    If m_SeiqNow.cy <> 0 Then
                        '一行あける
                        If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                            ' The spacer may itself need a new page. For example, with
                            ' m_design_meisaiCnt = 10 and meisaiCnt = 10, the spacer takes slot
                            ' 10, and the next check then calls MakeNewPage before the label is
                            ' written.
                            If MakeNewPage(topPageType.Utiwake, 0) < 0 Then Exit Try
                        End If
                        m_SeiqNow.MeisaiCountUp()
                    End If
                End If

                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then
                    ' If MakeNewPage returns a negative value, Exit Try leaves wkMsg empty, so no
                    ' message is shown and -255 is returned.
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then Exit Try
                End If

                ' For group "X", a heading prints "【 X 】" and a total prints "【 X合計 】".
                .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = "【 " + PI_seiqMeiBnr + If(PI_isGokei, "合計", "") + " 】"
                If PI_isGokei Then
                    .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqMei_KeiNuki.ToString)
                    ' The base-fee cell is written only when the amount is nonzero, so a zero base
                    ' fee leaves the cell blank.
                    If m_SeiqNow.seqMei_KeiNuki_Kihon <> 0 Then _
                        .Cell("**明細_基本料金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqMei_KeiNuki_Kihon.ToString)
                End If
                m_SeiqNow.MeisaiCountUp()

            End With

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRet

    End Function

    '-------------------------------------------------------------------------------
    '   消費税用の税別合計
    '-------------------------------------------------------------------------------
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String,
                                   ByVal PI_KazeiUriRm As String,
                                   ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal,
                                   ByVal PI_Zeioff As Decimal, ByVal PI_IkkatuZei As Decimal)
        '
        Dim wkMsg As String = ""
        ' Stays -1 when no entry has both the same rate and the same tax class code, and -1 means
        ' a new entry is appended.
        Dim index As Integer = -1

        Try

            If m_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    If m_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso
                       m_TotalByZeirit(i).TaxClassCode = PI_KazeiUriCd Then
                        index = i
                        Exit For
                    End If
                Next
            End If

            ' Entries are keyed by the pair (ZEIRIT, TaxClassCode), and TaxClassShortName is taken
            ' from the first call only. For example, calls with rate 10 and class "A" for amounts
            ' 1000 and then 500 leave one entry with Amount 1500.
            Dim typKazei As New typTotalByZeirit
            If index = -1 Then
                typKazei.Initialize()
                typKazei.ZEIRIT = PI_Zeirit
                typKazei.TaxClassCode = PI_KazeiUriCd
                typKazei.TaxClassShortName = PI_KazeiUriRm
                typKazei.Amount = PI_Kin
                typKazei.ZEIOFF = PI_Zeioff
                typKazei.LumpSumTax = PI_IkkatuZei
                m_TotalByZeirit.Add(typKazei)
            Else
                ' The entry is read into a local, changed and stored back at the same index. This
                ' way the sums reach the list even if the element type is a value type.
                typKazei = m_TotalByZeirit.Item(index)
                typKazei.Amount += PI_Kin
                typKazei.ZEIOFF += PI_Zeioff
                typKazei.LumpSumTax += PI_IkkatuZei
                m_TotalByZeirit.Item(index) = typKazei
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

            ' Exit Sub inside Catch still runs Finally, so the message box is shown before the
            ' method returns.
            Exit Sub
        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Prints one row per accumulated rate entry, sorted by tax class code and then by rate, using
    ''' the pre-tax, tax and combined columns. An empty m_TotalByZeirit prints nothing and returns
    ''' 0.
    ''' </summary>
    Private Function Print_ZeiritGokei() As Integer

        Dim wkMsg As String = ""
        Dim wkRet As Integer = -255

        Try


            With XlsxReport1
                If m_TotalByZeirit.Count > 0 Then
                    Dim ary() As typTotalByZeirit = m_TotalByZeirit.OrderBy(Function(n) n.TaxClassCode).
                                                                  ThenBy(Function(n) n.ZEIRIT).ToArray
                    For i As Integer = 0 To ary.Count - 1
                        ' A full page starts a new Kagami page. Otherwise the method moves to the
                        ' next slot before writing, so each summary row lands below what is
                        ' already on the page.
                        If m_SeiqNow.meisaiCnt >= m_design_meisaiCnt Then
                            '一行あける
                            If MakeNewPage(topPageType.Kagami, 1) < 0 Then Exit Try
                        Else
                            m_SeiqNow.MeisaiCountUp()
                        End If
                        Dim wkZeirit As String = ""
                        ' A rate of 0 prints only the short name. For example, short name "S" at
                        ' rate 8 gives "S 8%", and at rate 0 it gives "S".
                        If ary(i).ZEIRIT <> 0 Then
                            wkZeirit = ary(i).TaxClassShortName & Space(1) & ary(i).ZEIRIT & "%"
                        Else
                            wkZeirit = ary(i).TaxClassShortName
                        End If
                        .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "【　売上金額 (" + wkZeirit + ")　】"

                        .Cell("**現場税抜", 0, m_SeiqNow.cy).Value = ToCurrency(ary(i).ZEIOFF)
                        .Cell("**現場消費税", 0, m_SeiqNow.cy).Value = ToCurrency(ary(i).LumpSumTax)

                        ' The total column is ZEIOFF + LumpSumTax. Amount is accumulated but is
                        ' not printed here.
                        .Cell("**現場合計", 0, m_SeiqNow.cy).Value = ToCurrency(ary(i).ZEIOFF + ary(i).LumpSumTax)
                    Next
                End If
            End With

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRet

    End Function

    ''' <summary>
    ''' Runs in two phases. First it prints a summary list with one row per billing destination in
    ''' PI_dr, breaking pages by C_DSN_MEISAI_CNT_GOKEI_SEQ. Then it prints each destination's
    ''' invoice through Print_OneSeqsk. PI_dr(0) is read up front, so an empty array raises an
    ''' exception, which is reported and returns -255.
    ''' </summary>
    Private Function Print_GokeiSeq(ByVal PI_NyukinGrpKbn As String, ByRef PI_dr() As DataRow) As Integer

        Dim wkMsg As String = ""
        Dim wkRet As Integer = -255
        Dim wkCy As Integer = 0

        Try

            With XlsxReport1                       'レポートオブジェクト
                '請求書ヘッダー部
                m_SeiqNow.Initialize()
                m_SeiqNow.SeqskCd = PI_dr(0)("SEQSK_CD")
                ' Initialize already sets meisaiCnt to 1. pageNo is then set to 1 because the
                ' first summary page is created right after this.
                m_SeiqNow.meisaiCnt = 1
                m_SeiqNow.pageNo = 1


                If MakeNewPage_GokeiSeq(1, PI_dr) < 0 Then Exit Try

                For i As Integer = 0 To PI_dr.Length - 1
                    '------------------------------------------------------------------
                    '２ページ以降の明細印字制御
                    '------------------------------------------------------------------
                    If m_SeiqNow.meisaiCnt > C_DSN_MEISAI_CNT_GOKEI_SEQ Then           '２頁目以降の改頁
                        m_SeiqNow.pageNo += 1
                        If MakeNewPage_GokeiSeq(m_SeiqNow.pageNo, PI_dr) < 0 Then Exit Try
                        m_SeiqNow.meisaiCnt = 1
                        m_SeiqNow.cy = 0
                    End If
                    '------------------------------------------------------------------
                    '明細印字
                    '------------------------------------------------------------------
                    wkCy = m_SeiqNow.cy
                    '請求書--------------------------------------------------------------
                    .Cell("**請求先コード", 0, wkCy).Value = PI_dr(i)("SEQSK_CD")
                    .Cell("**請求先名１＋２", 0, wkCy).Value = CStr(PI_dr(i)("SEQSK_NM1")) & " " & CStr(PI_dr(i)("SEQSK_NM2"))
                    ' When gokeiUriOnly is set, the previous balance, payment, adjustment and
                    ' carry-over columns stay empty and only the sales columns are filled.
                    If m_Joken.gokeiUriOnly = False Then
                        .Cell("**前回請求額", 0, wkCy).Attr.Format = "#,##0"
                        .Cell("**前回請求額", 0, wkCy).Value = PI_dr(i)("ZENZAN")
                        .Cell("**御入金額", 0, wkCy).Attr.Format = "#,##0"
                        .Cell("**御入金額", 0, wkCy).Value = CDec(PI_dr(i)("NYU_KIN"))
                        .Cell("**調整額", 0, wkCy).Attr.Format = "#,##0"
                        .Cell("**調整額", 0, wkCy).Value = CDec(PI_dr(i)("NYU_TYOSEI"))
                        .Cell("**差引繰越額", 0, wkCy).Attr.Format = "#,##0"
                        .Cell("**差引繰越額", 0, wkCy).Value = PI_dr(i)("KURIKOSI")
                    End If

                    .Cell("**御買上額税抜", 0, wkCy).Attr.Format = "#,##0"
                    ' The pre-tax amount is URI_KIN minus IKKATUZEI. For example, 11000 and 1000
                    ' give 10000, while the purchase column further down shows the gross 11000.
                    .Cell("**御買上額税抜", 0, wkCy).Value = CDec(PI_dr(i)("URI_KIN")) - CDec(PI_dr(i)("IKKATUZEI"))
                    ' When TAX_PROC_FL is 2, the tax is written as parenthesised text through
                    ' ToCurrency instead of as a formatted number.
                    If CInt(PI_dr(i)("TAX_PROC_FL")) = 2 Then
                        .Cell("**消費税", 0, wkCy).Value = "(" & ToCurrency(PI_dr(i)("IKKATUZEI")) & ")"
                    Else
                        .Cell("**消費税", 0, wkCy).Attr.Format = "#,##0"
                        .Cell("**消費税", 0, wkCy).Value = PI_dr(i)("IKKATUZEI")
                    End If
                    .Cell("**今回御買上額", 0, wkCy).Attr.Format = "#,##0"
                    .Cell("**今回御買上額", 0, wkCy).Value = PI_dr(i)("URI_KIN")
                    .Cell("**今回御請求額", 0, wkCy).Attr.Format = "#,##0"
                    .Cell("**今回御請求額", 0, wkCy).Value = PI_dr(i)("KONZAN")

                    m_SeiqNow.MeisaiCountUp_GokeiSeiq()          '２行分 カウントアップ
                Next
                ' The summary page is closed before any invoice pages are produced.
                .Page.End()
                '請求書
                For i As Integer = 0 To PI_dr.Length - 1
                    ' Each row is placed in _seqskRow before Print_OneSeqsk is called for it.
                    _seqskRow = PI_dr(i)
                    If Print_OneSeqsk() < 0 Then Exit Try

                    ' The row is marked as processed only after Print_OneSeqsk succeeds. A failing
                    ' row leaves through Exit Try before it is marked.
                    _seqskRow("Sumi") = 1           '処理済

                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle a cancel click between invoices. A
                    ' cancel sets a message that Finally shows, and the method returns -255.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        wkMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRet

    End Function

    '----------------------------------------------------------------------
    ''' <summary>
    ''' レポートコントロールのエラーイベント発生時に処理を行う。
    ''' </summary>
    ''' <param name="sender">このイベントを発生させたオブジェクト。</param>
    ''' <param name="e">イベント データを格納している オブジェクト。</param>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report control errors are handed to the shared Com02 routine together with the report
        ' object.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '-------------------------------------------------------------------------------
    '　処理名　：コントロール個別情報を読み込む
    '-------------------------------------------------------------------------------
    Private Function ReadIni() As Integer
        ' Any SortKana value other than "1", including a failed read, selects sorting by SeqskCd.
        ' Inji_JisyaTantoNm turns the flag off only for "0".
        Dim wkMsg As String = ""
        Dim wkValue As String = ""
        Dim wkRet As Integer = -255
        Try

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SortKana", wkValue) = 0 AndAlso wkValue = "1" Then
                m_Joken.Sort = enmFk26Sort.SeqskKm
            Else
                m_Joken.Sort = enmFk26Sort.SeqskCd
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Inji_JisyaTantoNm", wkValue) = 0 AndAlso wkValue = "0" Then
                m_Joken.injiTokskTanNm = False
            Else
                m_Joken.injiTokskTanNm = True
            End If

            '印刷するチェックボックス
            For i As Integer = 0 To 1
                Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                                      m_iniKeyInsatuOn(i), wkValue)
                If wkValue.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRet

    End Function

    '-------------------------------------------------------------------------------
    '　処理名　：コントロール個別情報を書き込む
    '-------------------------------------------------------------------------------
    Private Function WriteIni() As Integer
        Dim wkMsg As String = ""
        Dim wkRet As Integer = -255

        Try

            ' The sort setting is written under key "JigyoCd".
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "JigyoCd", m_Joken.Sort)

            If m_Joken.injiTokskTanNm = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Inji_JisyaTantoNm", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Inji_JisyaTantoNm", "0")
            End If

            ' The checkbox states are stored as "1"/"0" under the same keys ReadIni reads, where
            ' anything other than "0" reads back as checked.
            For i As Integer = 0 To 1

                If m_chkInsatuOn(i).Checked Then
                    Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRet

    End Function

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row of the sheet across 13 columns starting at column 0.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 13)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    Private Sub spdBody_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdBody.CellDoubleClick

        ' Cancelling the grid's default double-click handling makes a double-click run only the F6
        ' action.
        e.Cancel = True

        SubF6Syori()

    End Sub

    ''' <summary>
    ''' Fills the title menu through FK01 and then attaches TitleMenuItem_Click to each top-level
    ''' ToolStripMenuItem and to each of its direct drop-down items. Deeper sub-items are not wired,
    ''' and every call adds the handlers again.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim wkMsg As String = ""
        Try

            FK01.FK01_SetTitleMenu(titleMenu)

            'メニュー項目のクリックイベント追加

            For i As Integer = 0 To titleMenu.Items.Count - 1
                ' Top-level items that are not ToolStripMenuItem are skipped, so they get no click
                ' handler.
                If TypeOf (titleMenu.Items.Item(i)) Is ToolStripMenuItem Then
                    Dim tm1 As ToolStripMenuItem       'メニュー最上段
                    AddHandler CType(titleMenu.Items.Item(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    tm1 = CType(titleMenu.Items.Item(i), ToolStripMenuItem)
                    For j As Integer = 0 To tm1.DropDownItems.Count - 1
                        AddHandler tm1.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next

                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　処理名　：メニューバー項目クリック時の処理
    '-------------------------------------------------------------------------------
    Private Sub TitleMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim wkMsg As String = ""

        Try

            Dim tsmi As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)

            ' Items without a Tag do nothing. Otherwise the Tag is passed to FK01_OpenPg, and the
            ' wait cursor is held for one second by blocking the UI thread.
            If Not (tsmi.Tag Is Nothing) Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                FK01.FK01_OpenPg(tsmi.Tag)
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Holds per-customer detail for one invoice. Initialize creates all five lists, but it does
    ''' not reset keiNuki or keiZei.
    ''' </summary>
    Private Structure typSubTokskInfo
        Public TokskCd As String         '明細行ごとの得意先コード
        Public TokskNm As String         '請求書・現場明細毎の得意先名

        Public List_GenbaCd As List(Of String)      '請求書・現場明細毎の現場名１・２
        Public List_GenbaNm As List(Of String)      '請求書・現場明細毎の現場名１・２
        Public List_GenbaZeioff As List(Of Decimal)      '現場売上額

        Public keiNuki As Decimal      '現場売上額
        Public keiZei As Decimal      '現場消費税
        Public List_GenbaZei As List(Of Decimal)      '現場消費税額
        Public List_GenbaIdleKikan As List(Of String)      '現場空間期間
        Public Sub Initialize()
            TokskCd = ""
            TokskNm = ""

            List_GenbaCd = New List(Of String)
            List_GenbaNm = New List(Of String)
            List_GenbaZeioff = New List(Of Decimal)
            List_GenbaZei = New List(Of Decimal)
            List_GenbaIdleKikan = New List(Of String)
        End Sub
    End Structure


#Region "現場集計用"

    '-------------------------------------------------------------------------------
    '   消費税用の税別合計
    '-------------------------------------------------------------------------------
    Private Sub AddToTotalByZeirit_genba(ByVal PI_KazeiUriCd As String,
                                   ByVal PI_KazeiUriRm As String,
                                   ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal,
                                   ByVal PI_Zeioff As Decimal, ByVal PI_IkkatuZei As Decimal)
        '
        Dim wkMsg As String = ""
        ' Works like AddToTotalByZeirit but adds into m_genbaZeiByZeirit, so per-site totals are
        ' kept apart from the invoice-wide per-rate list.
        Dim index As Integer = -1

        Try

            If m_genbaZeiByZeirit.Count > 0 Then
                For i As Integer = 0 To m_genbaZeiByZeirit.Count - 1
                    If m_genbaZeiByZeirit(i).ZEIRIT = PI_Zeirit AndAlso
                       m_genbaZeiByZeirit(i).TaxClassCode = PI_KazeiUriCd Then
                        index = i
                        Exit For
                    End If
                Next
            End If

            Dim typKazei As New typTotalByZeirit
            If index = -1 Then
                typKazei.Initialize()
                typKazei.ZEIRIT = PI_Zeirit
                typKazei.TaxClassCode = PI_KazeiUriCd
                typKazei.TaxClassShortName = PI_KazeiUriRm
                typKazei.Amount = PI_Kin
                typKazei.ZEIOFF = PI_Zeioff
                typKazei.LumpSumTax = PI_IkkatuZei
                m_genbaZeiByZeirit.Add(typKazei)
            Else
                ' The same read, change and store-back step is used so the updated sums are kept
                ' in m_genbaZeiByZeirit.
                typKazei = m_genbaZeiByZeirit.Item(index)
                typKazei.Amount += PI_Kin
                typKazei.ZEIOFF += PI_Zeioff
                typKazei.LumpSumTax += PI_IkkatuZei
                m_genbaZeiByZeirit.Item(index) = typKazei
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

            Exit Sub
        Finally
            'ログ出力、後処理
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
