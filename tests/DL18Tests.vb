Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The invoice issue DL18 through its own forms: T18 has a closed sale of 5,000 + 500 tax, T19 was closed with no sales.</summary>
<TestFixture>
Public Class DL18Tests
    ''' <summary>
    ''' Logs in once and seeds T18 with one closed sale, slip 1801: 2 × 2,500 = 5,000 plus 500 tax,
    ''' matching its R12_SEIQ row. T19 gets no sales. Both are their own billing targets in
    ''' LU10_SEIQ, and both carry gstrInpJigyou as JIGYOU_CD.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("DL18")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, SEIQ_SIM_YMD, SIME_TIME) VALUES " &
                "('0001', 'T18', 'T18', N'一八建設', N'一八', 'ｲﾁﾊﾁ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00'), " &
                "('0001', 'T19', 'T19', N'一九建設', N'一九', 'ｲﾁｷｭｳ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00')",
            "INSERT INTO LU10_SEIQ (KAISYA_CD, SEQSK_CD) VALUES ('0001', 'T18'), ('0001', 'T19')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL) VALUES ('0001', 'Z18', N'売上', '5', 1)",
            "INSERT INTO M38_SEIQ_MEI_BNR (KAISYA_CD, SEIQ_MEI_BNR_NO, SEIQ_MEI_BNR_NM) VALUES ('0001', '1', N'販売')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 1801, 1801, '20261210', '20261299', 'T18', 'T18', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, IKKATUZEI, ZEIRIT) VALUES ('0001', 1801, 1, 1, 'Z18', 'H18', N'一八足場', 2, 2500, 5000, 5000, 500, 10)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, IKKATUZEI) VALUES ('0001', 1801, 'Z18', '5', '20261299', 'T18', 'T18', 1, 5000, 500)")
    End Sub

    ''' <summary>Ends as the program's FK01_Finalize does (DL18 no longer shown on this terminal) and logs back in as the run's default.</summary>
    <OneTimeTearDown>
    Public Sub Finish()
        FK01_FncClear_PGID("DL18", "")
        TestServer.Login()
    End Sub

    ''' <summary>
    ''' Takes the DL18 form from Ui.Shown rather than constructing it. It enters the closing date
    ''' and billing-target code (an empty code is passed as is) and searches. Only txtSeqskCdFr is
    ''' set.
    ''' </summary>
    Private Shared Function Searched(ByVal seqskCd As String, Optional ByVal sime As String = "20261231") As InvoicePrintForm
        Dim frm As InvoicePrintForm = Ui.Shown(Of InvoicePrintForm)("DL18")
        Ui.Find(Of Control)(frm, "txtSimeDate").Text = sime
        Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = seqskCd
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    ''' <summary>Opens the settings dialog, lets the test set it and presses OK (with a printer entry of its own to pick).</summary>
    Private Shared Sub Settings(ByVal setUp As Action(Of Form))
        ' The dialog is disposed when the Using ends, after OK has been pressed.
        Using dlg As New InvoiceDetailSettingsForm
            dlg.Show()
            ' Both printer combos get a PDF entry and a selection before setUp runs.
            For Each n As String In {"cboPrinter_Sei", "cboPrinter_Hikae"}
                Ui.Find(Of Ctl_GcColorCombo)(dlg, n).AddList("PDF", "PDF")
                Ui.Find(Of Ctl_GcColorCombo)(dlg, n).SelectedIndex = 0
            Next
            ' Runs after the printer defaults, so changes made by setUp take precedence.
            setUp(dlg)
            Ui.Click(dlg, "btnOk")
        End Using
    End Sub

    <Test>
    Public Sub DL18_SearchListsTheClosedBilling()
        ' Searching T18 alone gives exactly one row.
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Ui.Sheet(frm, "spdBody").RowCount, [Is].EqualTo(1))
            Assert.That(Ui.Sheet(frm, "spdBody").Cells(0, 0).Text.Trim, [Is].EqualTo("T18"))
            ' Column 8 holds the tax-included total: 5,000 + 500 = 5,500.
            Assert.That(CDec(Ui.Sheet(frm, "spdBody").Cells(0, 8).Value), [Is].EqualTo(5500D))
        End Using
    End Sub

    <Test>
    Public Sub DL18_SelectNoneThenIssueGetsTheMessage()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            ' Cancels every selection, so F10 has nothing to issue.
            Ui.Click(frm, "btnAllCancel")
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Some.StartsWith("出力対象データが選択されていません"))
        End Using
    End Sub

    <Test>
    Public Sub DL18_SelectAllThenCsvWritesTheBilling()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            ' The CSV must hold the quoted code "T18" and the customer name.
            Assert.That(Ui.Csv(frm, "請求書.csv"), Does.Contain("""T18""").And.Contains("一八建設"))
        End Using
    End Sub

    ''' <summary>F11 into the folder picked in the dialog: the stand-in writes the invoice workbook where the PDF goes, and the original marks the customer issued.</summary>
    <Test>
    Public Sub DL18_PdfWritesTheInvoiceWorkbookAndMarksItIssued()
        ' A folder of the test's own under gstrMyTmpDirNm. CreateDirectory does nothing if the
        ' folder already exists.
        Dim dir As String = IO.Path.Combine(gstrMyTmpDirNm, "pdf18")
        IO.Directory.CreateDirectory(dir)
        Try
            Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
                ' FolderBrowser is a non-public instance property, read by reflection so the timer
                ' can set its SelectedPath.
                Dim fb = CType(frm.GetType.GetProperty("FolderBrowser", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), FolderBrowserDialog)
                ' While btnF11 waits on the folder picker, this WinForms timer keeps ticking on
                ' the UI thread every 100 ms. On each tick it sets the path on every open form
                ' whose type name is DialogForm and closes that form with OK.
                Using t As New Timer With {.Interval = 100, .Enabled = True}
                    AddHandler t.Tick, Sub()
                                           For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "DialogForm").ToList
                                               fb.SelectedPath = dir : f.DialogResult = DialogResult.OK
                                           Next
                                       End Sub
                    Ui.Click(frm, "btnF11")
                End Using
                Assert.That(ui.Messages, [Is].Empty)
            End Using
            ' Single throws unless exactly one file matches the invoice prefix, closing date and
            ' T18, so leftover matching files in dir would fail the test.
            Using pkg As New ExcelPackage(New IO.FileInfo(IO.Directory.GetFiles(dir, "請求書_20261231_T18*").Single))
                Dim cells As String = String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
                ' 5,500 is the tax-included total and 5,000 the amount before tax.
                Assert.That(cells, Does.Contain("一八建設").And.Contains("一八足場").And.Contains("5,500").And.Contains("5,000"))
            End Using
            Dim ds As New DataSet
            ' Issuing must have set SEIQ_FL on T18 to 1.
            gcnnMain.ExecuteAdapter("SELECT SEIQ_FL FROM M32_TOKSK WHERE TOKSK_CD = 'T18'", ds)
            Assert.That(CInt(ds.Tables(0).Rows(0)(0)), [Is].EqualTo(1))
        Finally
            ' Resets the issued flag even when an assertion fails, so later tests search T18 in
            ' its seeded state.
            Sql("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE TOKSK_CD = 'T18'")
        End Try
    End Sub

    <Test>
    Public Sub DL18_IssueOnThePrinterGetsNoMessage()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            ' Preview off, so F10 prints instead of showing a preview.
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = False
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        ' Resets the issued flag once the form has been disposed.
        Sql("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE TOKSK_CD = 'T18'")
    End Sub

    ''' <summary>T18P bills two partners: T18Q with sites of 1,000 + 100 and 2,000 + 200 tax, T18R with 4,000 + 400.</summary>
    <Test>
    Public Sub DL18_InvoiceGivesEachPartnerItsTaxIncludedTotal()
        ' T18P is the billing target for itself, T18Q and T18R. Slips 1811 and 1812 go to T18Q
        ' under sites G1 and G2, and 1813 goes to T18R, each at 10% tax. Only T18P gets an
        ' LU10_SEIQ row.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, SEIQ_SIM_YMD, SIME_TIME) VALUES " &
                "('0001', 'T18P', 'T18P', N'一八本社', N'本社', 'ﾎﾝｼｬ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00'), " &
                "('0001', 'T18Q', 'T18P', N'一八東', N'東', 'ﾋｶﾞｼ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00'), " &
                "('0001', 'T18R', 'T18P', N'一八西', N'西', 'ﾆｼ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00')",
            "INSERT INTO LU10_SEIQ (KAISYA_CD, SEQSK_CD) VALUES ('0001', 'T18P')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENBA_CD, KEIJO_FL) VALUES ('0001', 1811, 1811, '20261210', '20261299', 'T18Q', 'T18P', 'G1', 1), ('0001', 1812, 1812, '20261210', '20261299', 'T18Q', 'T18P', 'G2', 1), ('0001', 1813, 1813, '20261210', '20261299', 'T18R', 'T18P', 'G1', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, IKKATUZEI, ZEIRIT) VALUES ('0001', 1811, 1, 1, 'Z18', 'H18', N'一八足場', 1, 1000, 1000, 1000, 100, 10), ('0001', 1812, 1, 1, 'Z18', 'H18', N'一八足場', 1, 2000, 2000, 2000, 200, 10), ('0001', 1813, 1, 1, 'Z18', 'H18', N'一八足場', 1, 4000, 4000, 4000, 400, 10)")
        Try
            Using ui As New Ui, frm As InvoicePrintForm = Searched("T18P")
                ' T18Q's total across its two sites is (1,000 + 100) + (2,000 + 200) = 3,300. Its
                ' name must appear in brackets.
                Assert.That(ui.Printed(frm, "請求書"), Does.Contain("【一八東】").And.Contains("3,300"), String.Join("/", ui.Messages))
            End Using
        Finally
            ' Resets the issued flag of T18P and T19.
            Sql("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE TOKSK_CD IN ('T18P', 'T19')")
        End Try
    End Sub

    ''' <summary>Receipt group G8 holds T18G (tax per slip, 1,000 + 100) and T18H (tax included, 2,000 + 200): the combined invoice brackets T18H's tax alone.</summary>
    <Test>
    Public Sub DL18_CombinedInvoiceFormatsEachClientsTax()
        ' T18G and T18H share NYUKIN_GRP_KBN G8 but differ in TAX_PROC_FL (1 and 2). Each has one
        ' slip and one R12_SEIQ row.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, SEIQ_SIM_YMD, SIME_TIME, NYUKIN_GRP_KBN, TAX_PROC_FL) VALUES " &
                "('0001', 'T18G', 'T18G', N'一八南', N'南', 'ﾐﾅﾐ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00', 'G8', 1), " &
                "('0001', 'T18H', 'T18H', N'一八北', N'北', 'ｷﾀ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00', 'G8', 2)",
            "INSERT INTO LU10_SEIQ (KAISYA_CD, SEQSK_CD) VALUES ('0001', 'T18G'), ('0001', 'T18H')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 1821, 1821, '20261210', '20261299', 'T18G', 'T18G', 1), ('0001', 1822, 1822, '20261210', '20261299', 'T18H', 'T18H', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, IKKATUZEI, ZEIRIT) VALUES ('0001', 1821, 1, 1, 'Z18', 'H18', N'一八足場', 1, 1000, 1000, 1000, 100, 10), ('0001', 1822, 1, 1, 'Z18', 'H18', N'一八足場', 1, 2000, 2000, 2000, 200, 10)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, IKKATUZEI) VALUES ('0001', 1821, 'Z18', '5', '20261299', 'T18G', 'T18G', 1, 1000, 100), ('0001', 1822, 'Z18', '5', '20261299', 'T18H', 'T18H', 1, 2000, 200)")
        ' Searches with an empty code. Once the settings pick group G8, searching again lists the
        ' two G8 customers.
        Using ui As New Ui, frm As InvoicePrintForm = Searched("")
            Try
                Settings(Sub(dlg)
                             ' Picks G8 in cboNyukinGrpKbn and turns on chkGokeiSeiqsyo.
                             FK04_GetComboSelectIndex(Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboNyukinGrpKbn"), "G8", True, 0, 1)
                             Ui.Find(Of CheckBox)(dlg, "chkGokeiSeiqsyo").Checked = True
                         End Sub)
                Ui.Click(frm, "btnSearch")
                Assert.That(Ui.Sheet(frm, "spdBody").RowCount, [Is].EqualTo(2))
                ' Only T18H's 200 tax appears in parentheses; T18G's 100 must not.
                Assert.That(ui.Printed(frm, "請求書"), Does.Contain("(200)").And.Not.Contains("(100)"), String.Join("/", ui.Messages))
            Finally
                ' Restores the first group entry and clears the check, so later searches in the
                ' fixture are not narrowed to G8.
                Settings(Sub(dlg)
                             Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboNyukinGrpKbn").SelectedIndex = 0
                             Ui.Find(Of CheckBox)(dlg, "chkGokeiSeiqsyo").Checked = False
                         End Sub)
                Sql("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE TOKSK_CD IN ('T18G', 'T18H')")
            End Try
        End Using
    End Sub

    <Test>
    Public Sub DL18_F6OpensTheBillingDetail()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            Ui.Click(frm, "btnF6")
            ' F6 must have opened FRM_FK26_SEIQ; First throws if it did not.
            Dim dlg As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is FRM_FK26_SEIQ)
            Assert.That(ui.Messages, [Is].Empty)
            ' The detail dialog shows T18, the target of the listed row.
            Assert.That(Ui.Find(Of Control)(dlg, "lblSeqskCd").Text, [Is].EqualTo("T18"))
            ' The dialog is closed before the Using ends.
            dlg.Close()
        End Using
    End Sub

    <Test>
    Public Sub DL18_UploadWithoutAWebReportContractGetsTheCodesMessage()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18")
            ' btnF7 is disabled, yet the click below is still expected to produce the WebReport
            ' contract message.
            Assert.That(Ui.Find(Of Control)(frm, "btnF7").Enabled, [Is].False)
            Ui.Click(frm, "btnF7")
            Assert.That(ui.Messages, Has.Some.StartsWith("WebReport契約者情報を取得できません。"))
        End Using
    End Sub

    <Test>
    Public Sub DL18_SettingsExcludingZeroSalesDropTheCustomer()
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T19")
            ' T19 was closed with no sales but is still listed under the default settings.
            Assert.That(Ui.Sheet(frm, "spdBody").RowCount, [Is].EqualTo(1))
            Try
                ' With radJogai_Uri_Zero on, searching again must drop T19 and report zero
                ' results.
                Settings(Sub(dlg) Ui.Find(Of RadioButton)(dlg, "radJogai_Uri_Zero").Checked = True)
                Ui.Click(frm, "btnSearch")
                Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
            Finally
                ' Restores radJogai_None for the tests that follow.
                Settings(Sub(dlg) Ui.Find(Of RadioButton)(dlg, "radJogai_None").Checked = True)
            End Try
        End Using
    End Sub

    <Test>
    Public Sub DL18_EmptyClosingDateGetsTheMessage()
        ' Passes an empty closing date so the search stops at the date check.
        Using ui As New Ui, frm As InvoicePrintForm = Searched("T18", "")
            Assert.That(ui.Messages, Has.Member("締切日を入力してください"))
        End Using
    End Sub
End Class
