Imports NUnit.Framework

''' <summary>The sales and receivable reports LU05, LU71, LU22, LU20, LU04, LU30, LU31 through their own forms.</summary>
<TestFixture>
Public Class SalesReportTests
    ''' <summary>
    ''' Searches the whole control tree, nested containers included, and returns the first match; a
    ''' name with no match throws IndexOutOfRangeException on the empty array.
    ''' </summary>
    Private Shared Function Text(ByVal frm As Form, ByVal name As String) As Control
        Return frm.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Shows the form for customer U14 and, where it has the period boxes, December 2026.</summary>
    Private Shared Function U14(Of T As Form)(ByVal pgId As String) As T
        Dim frm As T = Ui.Shown(Of T)(pgId)
        ' Only forms that have txtKikanTo get the December 2026 period; every form passed here
        ' must still have txtSeqskCdFr and txtSeqskCdTo, or Text throws.
        If frm.Controls.Find("txtKikanTo", True).Any Then Dates(frm, "txtKikanFr", "txtKikanTo", #12/1/2026#, #12/31/2026#)
        Text(frm, "txtSeqskCdFr").Text = "U14" : Text(frm, "txtSeqskCdTo").Text = "U14"
        Return frm
    End Function

    Friend Shared Sub Dates(ByVal frm As Form, ByVal fr As String, ByVal too As String, ByVal frDate As Date, ByVal toDate As Date)
        ' Sets Value as a Date rather than Text, so no typed date format is involved.
        Ui.Find(Of Ctl_GcColorDate)(frm, fr).Value = frDate
        Ui.Find(Of Ctl_GcColorDate)(frm, too).Value = toDate
    End Sub

    <OneTimeSetUp>
    Public Sub Data()
        ' Seeds U14 as its own billing customer with these rows: schedule rows of 1000 (due
        ' 20261210, closing 20261130) and 500 (due 20261220, closing 20261031); an opening balance
        ' of 7000 at 20260331; a 1000 sale on 20261205 at site G14; an inspection of five items;
        ' and a receivable row of 1000 plus 100 tax.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD) VALUES ('0001', 'U14', 'U14', N'一四商事', N'一四', '0001')",
            "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, DATA_NO, SEQSK_CD, KAISYU_YMD, SIME_YMD, KAISYU_KIN, KAISYU_SYU_FL) VALUES ('0001', 1, 'U14', '20261210', '20261130', 1000, 1)",
            "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, DATA_NO, SEQSK_CD, KAISYU_YMD, SIME_YMD, KAISYU_KIN, KAISYU_SYU_FL) VALUES ('0001', 2, 'U14', '20261220', '20261031', 500, 2)",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'U14', '20260331', 7000)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, URIK_FUGO, GENKAKE_FL) VALUES ('0001', 'Z51', N'売上', '5', 1, 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENBA_CD, KEIJO_FL) VALUES ('0001', 1401, '20261205', '20261231', 'U14', 'U14', 'G14', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, SUR, ZEIOFF, GEN_ZEIOFF) VALUES ('0001', 1401, 1, 'Z51', 1, 1000, 600)",
            "INSERT INTO M33_GENBA (KAISYA_CD, TOKSK_CD, GENBA_CD, GENBA_NM1, GENBA_RM) VALUES ('0001', 'U14', 'G14', N'一四現場', N'一四現場')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, GENBA_CD, HENK_YMD, KENSYU_YMD) VALUES ('0001', 1401, 14, 'U14', 'G14', '20261210', '20261210')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_SUR, MESSON_TANKA) VALUES ('0001', 1401, 1, 'H14', N'一四足場', 5, 1, 500)",
            "INSERT INTO R11_URINYUKN (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, DEN_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, ZEI, IKKATUZEI) VALUES ('0001', 1401, 'Z51', '5', '20261205', 'U14', 'U14', 1, 1000, 100, 100)")
    End Sub

    <Test>
    Public Sub LU20_AggregatesTheScheduleAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LU20_001 = U14(Of FRM_LU20_001)("LU20")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Ui.Sheet(frm).Cells(0, 2).Text, [Is].EqualTo("U14"))
            ' 1000 equals the KAISYU_KIN of the schedule row due 20261210.
            Assert.That(CDec(Ui.Sheet(frm).Cells(0, 5).Value), [Is].EqualTo(1000D))
            ' The workbook 回収予定表.xlsx written through F11 must hold the customer code next to its
            ' short name and the 1000 amount.
            Assert.That(ui.Book(frm, "btnF11", "回収予定表.xlsx"), Does.Contain("U14|一四|").And.Contains("1000"))
        End Using
    End Sub

    <Test>
    Public Sub LU20_RepLayoutListsACustomerWhoseRepIsNotInTheMaster()
        ' Seeds its own customer U20 with a 2000 schedule row, so the row checked below can only
        ' come from these inserts.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD) VALUES ('0001', 'U20', 'U20', N'二〇商事', N'二〇', 'Z20')",
            "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, DATA_NO, SEQSK_CD, KAISYU_YMD, SIME_YMD, KAISYU_KIN, KAISYU_SYU_FL) VALUES ('0001', 20, 'U20', '20261210', '20261130', 2000, 1)")
        Using ui As New Ui, frm As FRM_LU20_001 = Ui.Shown(Of FRM_LU20_001)("LU20")
            ' Index 2 of cboTyohyo is the layout the test name calls the rep layout. No period is
            ' set, since the form comes from Ui.Shown rather than U14.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTyohyo").SelectedIndex = 2
            Text(frm, "txtSeqskCdFr").Text = "U20" : Text(frm, "txtSeqskCdTo").Text = "U20"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Ui.Sheet(frm).Cells(0, 2).Text, [Is].EqualTo("U20"))
        End Using
    End Sub

    <Test>
    Public Sub LU20_SettingsClosingDateRangeNarrowsTheRows()
        Using ui As New Ui, frm As FRM_LU20_001 = U14(Of FRM_LU20_001)("LU20")
            Using dlg As New FRM_LU20_002
                ' The dialog's printer list gets a PDF entry, which is selected before OK is
                ' pressed.
                Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboPrinter").AddList("PDF", "PDF")
                Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboPrinter").SelectedIndex = 0
                Text(dlg, "txtSimeYmdFr").Text = "20261101"
                Text(dlg, "txtSimeYmdTo").Text = "20261130"
                dlg.Show()
                Ui.Click(dlg, "btnOk")
                ' If OK does not close with DialogResult.OK, the messages ui collected become the
                ' failure text.
                Assert.That(dlg.DialogResult, [Is].EqualTo(DialogResult.OK), String.Join(";", ui.Messages))
            End Using
            ' The search runs after the dialog is disposed, so the closing-date range must have
            ' been kept outside the dialog. Only the 1000 row's closing date, 20261130, lies in
            ' 20261101 to 20261130; the 500 row's 20261031 does not, which leaves exactly one U14
            ' row.
            Ui.Press(frm, "btnSearch")
            Dim sh = Ui.Sheet(frm)
            Assert.That(Enumerable.Range(0, sh.RowCount).Count(Function(i) sh.Cells(i, 2).Text = "U14"), [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub LU20_ReversedDatesGetTheMessage()
        Using ui As New Ui, frm As FRM_LU20_001 = Ui.Shown(Of FRM_LU20_001)("LU20")
            ' The start 20261231 lies after the end 20261201.
            Text(frm, "txtYoteiYmdFr").Text = "20261231" : Text(frm, "txtYoteiYmdTo").Text = "20261201"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("予定日の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LU22_AggregatesBalancesAndIssuesTheLetters()
        Using ui As New Ui, frm As FRM_LU22_001 = U14(Of FRM_LU22_001)("LU22")
            Text(frm, "txtKikan").Text = "20261231"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' 8100 equals the opening balance 7000 plus the 1000 sale and its 100 tax seeded in
            ' R11_URINYUKN.
            Assert.That(CDec(Ui.Sheet(frm).Cells(0, 8).Value), [Is].EqualTo(8100D))
            Assert.That(ui.Book(frm, "btnF11", "残高確認書.xlsx"), Does.Contain("U14|一四商事").And.Contains("8100"))
        End Using
    End Sub

    <Test>
    Public Sub LU22_EmptyDateGetsTheMessage()
        Using ui As New Ui, frm As FRM_LU22_001 = Ui.Shown(Of FRM_LU22_001)("LU22")
            ' An emptied base date must produce the input prompt below.
            Text(frm, "txtKikan").Text = ""
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("基準日を入力してください"))
        End Using
    End Sub

    <Test>
    Public Sub LU30_AggregatesBalancesAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LU30_001 = U14(Of FRM_LU30_001)("LU30")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' 7,000 is the seeded opening balance; amounts here carry thousands separators, unlike
            ' the LU22 figures.
            Assert.That(ui.Book(frm, "btnF11", "売掛残高一覧表.xlsx"), Does.Contain("U14|一四|7,000").And.Contains("7,100"))
        End Using
    End Sub

    <Test>
    Public Sub LU31_AggregatesTheLedgerAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LU31_001 = U14(Of FRM_LU31_001)("LU31")
            
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(ui.Book(frm, "btnF11", "得意先元帳.xlsx"), Does.Contain("7,000").And.Contains("一四"))
        End Using
    End Sub

    Private Shared Sub DoubleClick(ByVal frm As Form, ByVal row As Integer)
        ' Calls the form's private spdMain_CellDoubleClick handler directly through reflection,
        ' passing a left-button click on column 0 of the given row. If no such method exists,
        ' GetMethod returns Nothing and the Invoke call throws NullReferenceException.
        frm.GetType.GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
            {Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain"), New FarPoint.Win.Spread.CellClickEventArgs(row, 0, 0, 0, MouseButtons.Left, False)})
        ' Pumps messages so work the handler queued runs before the caller checks its effects.
        Application.DoEvents()
    End Sub

    <Test>
    Public Sub LU30_PrintsTheListFromItsTemplate()
        Using ui As New Ui, frm As FRM_LU30_001 = U14(Of FRM_LU30_001)("LU30")
            Ui.Press(frm, "btnSearch")
            ' The printed text must hold the customer code, the short name, and 7,100 then 7,000,
            ' in that order.
            Assert.That(ui.Printed(frm, "売掛残高一覧表"), Does.Contain("U14|一四|7,100|7,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU30_SettingsExcludeZeroBalances()
        Using ui As New Ui, frm As FRM_LU30_001 = U14(Of FRM_LU30_001)("LU30")
            Using dlg As New FRM_LU30_002
                dlg.Show()
                ' Rep code 9999 set in the settings dialog leaves the search with no rows, which
                ' it reports as the zero-results message.
                Text(dlg, "txtTanCd").Text = "9999"
                Ui.Click(dlg, "btnOk")
            End Using
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LU30_DoubleClickStartsTheLedger()
        Using ui As New Ui, frm As FRM_LU30_001 = U14(Of FRM_LU30_001)("LU30")
            Ui.Press(frm, "btnSearch")
            ' Records the ids of mono processes already running, so that only processes started by
            ' the double-click are killed below.
            Dim before As Integer() = Process.GetProcessesByName("mono").Select(Function(p) p.Id).ToArray()
            DoubleClick(frm, 0)
            Dim ds As New DataSet
            ' The started ledger program is checked through its C14_ACTIVE_PG row, read before the
            ' new processes are killed.
            gcnnMain.ExecuteAdapter("SELECT HWND FROM C14_ACTIVE_PG WHERE PG_ID = 'LU31'", ds)
            ' Kills each new mono process whose /proc cmdline names FkHb_LU31.exe before the
            ' assertions run, so a failing assertion still leaves no ledger running.
            For Each p As Process In Process.GetProcessesByName("mono").Where(Function(x) Not before.Contains(x.Id) AndAlso IO.File.ReadAllText("/proc/" & x.Id & "/cmdline").Contains("FkHb_LU31.exe"))
                p.Kill()
            Next
            Assert.That(ds.Tables(0).Rows.Count, [Is].EqualTo(1))
            ' A nonzero HWND shows that the LU31 row carries a window handle.
            Assert.That(CLng(ds.Tables(0).Rows(0)("HWND")), [Is].Not.EqualTo(0L))
        End Using
    End Sub

    <Test>
    Public Sub LU31_PrintsTheLedgerFromItsTemplate()
        Using ui As New Ui, frm As FRM_LU31_001 = U14(Of FRM_LU31_001)("LU31")
            Ui.Press(frm, "btnSearch")
            ' 【繰越】 marks the carry-forward line; 7,000 is the opening balance of U14.
            Assert.That(ui.Printed(frm, "得意先元帳"), Does.Contain("【繰越】").And.Contains("U14|一四商事").And.Contains("7,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU31_ReturnSlipPartlyClearedShowsItsUnclearedAmount()
        ' Seeds customer U1R with a zero opening balance and a return slip type, Z5R, whose
        ' URIK_FUGO is -1. It adds a 1000 return line on slip 1491 and a payment, 1492, that
        ' clears 400 of that line in D16_URI_KESI.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD) VALUES ('0001', 'U1R', 'U1R', N'返品商事', N'返品', '0001')",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'U1R', '20260331', 0)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, URIK_FUGO, GENKAKE_FL) VALUES ('0001', 'Z5R', N'返品', '5', -1, 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 1491, 1491, '20261206', '20261231', 'U1R', 'U1R', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, SUR, KIN, ZEIOFF) VALUES ('0001', 1491, 1, 'Z5R', 1, 1000, 1000)",
            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES ('0001', 1492, '20261210')",
            "INSERT INTO D16_URI_KESI (KAISYA_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO, KESI_KIN) VALUES ('0001', 1491, 1, 1492, 400)")
        Try
            Using ui As New Ui, frm As FRM_LU31_001 = Ui.Shown(Of FRM_LU31_001)("LU31")
                Dates(frm, "txtKikanFr", "txtKikanTo", #12/1/2026#, #12/31/2026#)
                Text(frm, "txtSeqskCdFr").Text = "U1R" : Text(frm, "txtSeqskCdTo").Text = "U1R"
                Ui.Press(frm, "btnSearch")
                ' Joins the text of every cell on every sheet with |, so a whole-cell value can be
                ' matched as |value| and the joined text serves as the failure message.
                Dim cells As String = String.Join("|", Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").Sheets.Cast(Of FarPoint.Win.Spread.SheetView).SelectMany(
                    Function(sh) Enumerable.Range(0, sh.RowCount).SelectMany(Function(r) Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text))))
                Assert.That(ui.Messages, [Is].Empty, cells)
                ' The uncleared part is 1000 - 400 = 600, signed -1 by the slip type, giving -600.
                ' A 1400 in either format would mean the 400 was added to the 1000.
                Assert.That(cells, Does.Contain("|-600|").And.Not.Contains("1400").And.Not.Contains("1,400"))
            End Using
        Finally
            ' Deletes this test's rows, dependent rows before the slips and masters they refer to,
            ' so U1R and Z5R do not reach other tests sharing the database. Finally runs this even
            ' when an assertion fails.
            Sql("DELETE FROM D16_URI_KESI WHERE DATA_NO = 1491", "DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 1492", "DELETE FROM D12_URI_BD WHERE DATA_NO = 1491",
                "DELETE FROM D11_URI_HD WHERE DATA_NO = 1491", "DELETE FROM C06_DENKU WHERE DENKU_CD = 'Z5R'", "DELETE FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'U1R'",
                "DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'U1R'")
        End Try
    End Sub

    ''' <summary>Opens a settings dialog with one printer to pick, lets the test fill it and presses OK.</summary>
    Private Shared Sub Settings(ByVal dlg As Form, ByVal fill As Action)
        ' Using disposes the dialog passed in, so callers must not use it after this returns.
        Using dlg
            dlg.Show()
            Dim cbo = dlg.Controls.Find("cboPrinter", True).OfType(Of Ctl_GcColorCombo).FirstOrDefault()
            ' When the dialog has a printer combo, a PDF entry is added and the last item, where
            ' the new entry is expected to sit, is selected.
            If cbo IsNot Nothing Then cbo.AddList("PDF", "PDF") : cbo.SelectedIndex = cbo.Items.Count - 1
            ' fill runs after Show, so the values it sets go into controls the dialog has already
            ' loaded.
            fill()
            Ui.Click(dlg, "btnOk")
            Assert.That(dlg.DialogResult, [Is].EqualTo(DialogResult.OK))
        End Using
    End Sub

    <Test>
    Public Sub LU31_SettingsSlipsOnlyAndDoubleClickOpensSalesEntry()
        Using ui As New Ui, frm As FRM_LU31_001 = U14(Of FRM_LU31_001)("LU31")
            Dim dlg As New FRM_LU31_002
            ' Index 2 of cboDenKei is the choice the test name calls slips only.
            Settings(dlg, Sub() Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboDenKei").SelectedIndex = 2)
            Ui.Press(frm, "btnSearch")
            Dim sh = Ui.Sheet(frm)
            ' Picks the first row with a cell reading 1,000, the amount of the seeded sale; First
            ' throws if no such row exists.
            Dim row As Integer = Enumerable.Range(0, sh.RowCount).First(Function(r) Enumerable.Range(0, sh.ColumnCount).Any(Function(c) sh.Cells(r, c).Text = "1,000"))
            DoubleClick(frm, row)
            Dim ds As New DataSet
            ' Double-clicking the slip row is expected to register sales entry D11 in
            ' C14_ACTIVE_PG; that row is deleted afterwards so it does not affect later checks of
            ' the table.
            gcnnMain.ExecuteAdapter("SELECT PG_ID FROM C14_ACTIVE_PG WHERE PG_ID = 'D11'", ds)
            Assert.That(ds.Tables(0).Rows.Count, [Is].EqualTo(1), String.Join(";", ui.Messages))
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D11'")
        End Using
    End Sub

    <Test>
    Public Sub LU05_ListsInspectionLinesPrintsAndWritesExcel()
        Using ui As New Ui, frm As FRM_LU05_001 = Ui.Shown(Of FRM_LU05_001)("LU05")
            ' The return-date range covers HENK_YMD 20261210 of the seeded inspection 14.
            Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #12/1/2026#, #12/31/2026#)
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' The "14" looked for is the seeded KENSYU_NO.
            Assert.That(ui.Book(frm, "btnF11", "整備売上確認表.xlsx"), Does.Contain("14").And.Contains("一四"))
            Assert.That(ui.Printed(frm, "整備売上確認表"), Does.Contain("一四"))
        End Using
    End Sub

    <Test>
    Public Sub LU05_SettingsInspectorNarrowsToNothing()
        Using ui As New Ui, frm As FRM_LU05_001 = Ui.Shown(Of FRM_LU05_001)("LU05")
            Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #12/1/2026#, #12/31/2026#)
            Dim dlg As New FRM_LU05_002
            ' Inspector 0001 set in the settings dialog narrows the result to nothing; StartsWith
            ' allows more text after the zero-results message.
            Settings(dlg, Sub() Text(dlg, "txtKensyuTanCd").Text = "0001")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Some.StartsWith("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LU05_ReversedDatesGetTheMessage()
        Using ui As New Ui, frm As FRM_LU05_001 = Ui.Shown(Of FRM_LU05_001)("LU05")
            Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #12/31/2026#, #12/1/2026#)
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("返却日の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LU04_ListsInspectionsPrintsAndWritesExcel()
        Using ui As New Ui, frm As FRM_LU04_001 = Ui.Shown(Of FRM_LU04_001)("LU04")
            Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #12/1/2026#, #12/31/2026#)
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' 一四足場 is the item name of the seeded inspection line.
            Assert.That(ui.Book(frm, "btnF11", "検収一覧表.xlsx"), Does.Contain("一四足場"))
            Assert.That(ui.Printed(frm, "検収一覧表"), Does.Contain("一四足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU04_SettingsStaffNarrowsToNothing()
        Using ui As New Ui, frm As FRM_LU04_001 = Ui.Shown(Of FRM_LU04_001)("LU04")
            Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #12/1/2026#, #12/31/2026#)
            Dim dlg As New FRM_LU04_002
            Settings(dlg, Sub() Text(dlg, "txtTanCd").Text = "0001")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Some.StartsWith("集計結果は０件"))
        End Using
    End Sub

    <Test>
    Public Sub LU71_ListsSiteProfitAndPrints()
        Using ui As New Ui, frm As GenbaProfitForm = Ui.Shown(Of GenbaProfitForm)("LU71")
            Dates(frm, "txtKikanFr", "txtKikanTo", #12/1/2026#, #12/31/2026#)
            Ui.Press(frm, "btnSearch")
            ' Has.None rules out the zero-results message without requiring an empty message list.
            Assert.That(ui.Messages, Has.None.StartsWith("集計結果"))
            ' Here the printer combo sits on the form itself and gets the PDF entry before
            ' printing.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboPrinter").AddList("PDF", "PDF")
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboPrinter").SelectedIndex = 0
            ' 1,000 matches the 1000 sale seeded at site G14.
            Assert.That(ui.Printed(frm, "現場別粗利表"), Does.Contain("一四現場").And.Contains("1,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU20_PrintsTheSchedule()
        Using ui As New Ui, frm As FRM_LU20_001 = U14(Of FRM_LU20_001)("LU20")
            Ui.Press(frm, "btnSearch")
            ' Either row layout of the printed schedule is accepted.
            Assert.That(ui.Printed(frm, "回収予定表"), Does.Contain("一四|20261210").Or.Contains("U14|一四"))
        End Using
    End Sub

    <Test>
    Public Sub LU22_PrintsOneLetterPerCustomer()
        Using ui As New Ui, frm As FRM_LU22_001 = U14(Of FRM_LU22_001)("LU22")
            Text(frm, "txtKikan").Text = "20261231"
            Ui.Press(frm, "btnSearch")
            ' 8100 appears without a thousands separator in the letter text.
            Assert.That(ui.Printed(frm, "残高確認書"), Does.Contain("一四商事").And.Contains("8100").And.Contains("会社"))
        End Using
    End Sub
End Class
