Imports NUnit.Framework

''' <summary>The list reports LG02, LZ15, LG04, LG06, LZ16, LZ11, LG05, LZ03 through their own forms.</summary>
<TestFixture>
Public Class ListReportTests
    ''' <summary>Logs in as the program, shows its form and sets the date boxes and texts given as name, value pairs.</summary>
    Private Shared Function Shown(Of T As Form)(ByVal pgId As String, ParamArray ByVal inputs() As Object) As T
        ' Logs in before the form is created, so the form reads that program's settings when it
        ' loads.
        TestServer.Login(pgId)
        Dim frm As T = Activator.CreateInstance(Of T)()
        frm.Show()
        Application.DoEvents()
        For i As Integer = 0 To inputs.Length - 1 Step 2
            ' Searches child controls at every depth and takes the first match; a missing name
            ' throws, and so does an odd number of inputs when i + 1 is read.
            Dim c As Control = frm.Controls.Find(CStr(inputs(i)), True)(0)
            ' A Date value goes into the date editor's Value, and any other value becomes the
            ' control's Text. This is how the LG02 and LZ03 tests type dates as strings such as
            ' "20261231".
            If TypeOf inputs(i + 1) Is Date Then CType(c, GrapeCity.Win.Editors.GcDateTime).Value = CDate(inputs(i + 1)) Else c.Text = CStr(inputs(i + 1))
        Next
        Return frm
    End Function

    ''' <summary>All cells of the grid's active sheet as text, joined by "|".</summary>
    Private Shared Function Grid(ByVal frm As Form, Optional ByVal name As String = "spdMain") As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, name).ActiveSheet
        ' Reads row by row with no header and no row break, so an expected "a|b" can also match
        ' across the end of one row and the start of the next.
        Return String.Join("|", From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text)
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LG05")
        Sql("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_BNR) VALUES ('0001', 'S16', N'レンタル', 101)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T16', N'一六建設', N'一六')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_SYU_CD) VALUES ('0001', 'H16', N'足場板', N'足場板', 'S16')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, GENBA_NM1, HAIT_YMD, START_YMD, JIGYOU_CD) VALUES ('0001', 1601, '1601', 'T16', N'一六現場', '20261201', '20261205', '01')",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, START_YMD, HAIT_YMD, SYUKKA_SUR, HEN_SUMI_SUR) VALUES ('0001', 1601, 1601, 1, '1601', 'T16', 'H16', N'足場板', 'S16', '20261205', '20261205', 30, 10)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, SIRSK_CD, GYO_SYU_FL) VALUES ('0001', 1601, 1, 'H16', 'K16', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, HIN_NM1, DENKU_CD, HAIT_KBN, SUR) VALUES ('0001', 1601, 2, 'H16', N'足場板', '410', '1000', 5)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, SIRSK_CD, GYO_SYU_FL) VALUES ('0001', 1601, 3, 'H16', 'K17', 0)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, START_YMD, HAIT_YMD, SYUKKA_SUR, HEN_SUMI_SUR) VALUES ('0001', 1602, 1601, 3, '1601', 'T16', 'H16', N'足場板', 'S16', '20261205', '20261205', 20, 10)",
            "INSERT INTO D13_HENKYAK (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, KENSYU_DATA_NO, HENK_YMD, HENK_SUR) VALUES ('0001', 1602, 1601, 3, '1601', 1611, '20261210', 4), ('0001', 1602, 1601, 3, '1601', 1612, '20261215', 6)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO) VALUES ('0001', 1611, 1611), ('0001', 1612, 1612)")
    End Sub

    <Test>
    Public Sub LG05_AggregatesRentalsAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LG05_001 = Shown(Of FRM_LG05_001)("LG05", "txtKikanYmdFr", #12/1/2026#, "txtKikanYmdTo", #12/31/2026#)
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Grid(frm), Does.Contain("H16").And.Contains("30"))
            Assert.That(ui.Book(frm, "btnF11", "貸出一覧表.xlsx"), Does.Contain("H16"))
            ui.CloseForms.Add("FRM_COM01_Preview")
            ' With preview ticked, F10 still writes the same workbook; the preview form is closed
            ' automatically.
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = True
            Assert.That(ui.Book(frm, "btnF10", "貸出一覧表.xlsx"), Does.Contain("H16"))
        End Using
    End Sub

    <Test>
    Public Sub LG05_TwoSitesOfOneNameEachListTheirShipment()
        ' Two orders at sites G1 and G2 share one site name, and each has its own shipment, of 7
        ' and 9.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, GENBA_CD, GENBA_NM1, START_YMD) VALUES ('0001', 1771, '1771', 'T17', 'G1', N'同名現場', '20261205')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, GENBA_CD, GENBA_NM1, START_YMD) VALUES ('0001', 1772, '1772', 'T17', 'G2', N'同名現場', '20261206')",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, GENBA_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, START_YMD, SYUKKA_SUR) VALUES ('0001', 1771, 1771, 1, '1771', 'T17', 'G1', 'H16', N'足場板', 'S16', '20261205', 7)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, GENBA_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, START_YMD, SYUKKA_SUR) VALUES ('0001', 1772, 1772, 1, '1772', 'T17', 'G2', 'H16', N'足場板', 'S16', '20261206', 9)")
        Using ui As New Ui, frm As FRM_LG05_001 = Shown(Of FRM_LG05_001)("LG05", "txtKikanYmdFr", #12/1/2026#, "txtKikanYmdTo", #12/31/2026#)
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' Both order numbers must appear, so the two sites are listed separately rather than
            ' merged under their shared name.
            Assert.That(Grid(frm), Does.Contain("1771").And.Contains("1772"))
        End Using
    End Sub

    <Test>
    Public Sub LG05_DoubleClickStartsTheOrderEntryWithTheSlip()
        TestServer.Login("LG05")
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lg05exe")
        IO.Directory.CreateDirectory(dir)
        Dim exe As String = IO.Path.Combine(dir, "FkHb_D06.exe"), args As String = IO.Path.Combine(dir, "args")
        IO.File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$@"" > " & args & vbLf)
        Process.Start("chmod", "+x " & exe).WaitForExit()
        ' Deletes any earlier args file, so the wait below can only end on the file this run
        ' writes.
        IO.File.Delete(args)
        ' Points the form's program folder at the script folder, so the double-click starts the
        ' script.
        gstrExeDirNm = dir
        Using ui As New Ui, frm As New FRM_LG05_001
            frm.Show() : Application.DoEvents()
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanYmdFr").Value = #12/1/2026#
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanYmdTo").Value = #12/31/2026#
            Ui.Click(frm, "btnSearch")
            Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain")
            ' Takes the first row whose first cell is neither blank nor "0", which is a row that
            ' holds a slip.
            Dim row As Integer = Enumerable.Range(0, spd.ActiveSheet.RowCount).First(Function(r) spd.ActiveSheet.Cells(r, 0).Text.Trim <> "" AndAlso spd.ActiveSheet.Cells(r, 0).Text.Trim <> "0")
            ' Calls the form's private double-click handler directly, passing a click on column 1
            ' of that row.
            GetType(FRM_LG05_001).GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {spd, New FarPoint.Win.Spread.CellClickEventArgs(row, 1, 0, 0, MouseButtons.Left, False)})
            ' Polls for up to 50 × 100 ms, that is five seconds, because the started process
            ' writes the file asynchronously.
            For i As Integer = 1 To 50
                If IO.File.Exists(args) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The arguments must contain "0001 0001" and order number 1601.
            Assert.That(IO.File.ReadAllText(args), Does.Contain("0001 0001").And.Contains("1601"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LG06_PrintWithNoReportTickedGetsTheMessage()
        Using ui As New Ui, frm As FRM_LG06_001 = Shown(Of FRM_LG06_001)("LG06", "txtNendo", "2026")
            ' Adds a PDF entry so the printer box has an item to select.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboPrinter").AddList("PDF", "PDF")
            ' Unticks both reports, so F10 stops at the "no report ticked" check.
            Ui.Find(Of CheckBox)(frm, "chkJissekiHoukoku").Checked = False
            Ui.Find(Of CheckBox)(frm, "chkHaitiItiran").Checked = False
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Member("出力する帳票が１つも指定されていません。出力する帳票のチェックをONにしてください"))
        End Using
    End Sub

    <Test>
    Public Sub LZ11_ReversedPeriodGetsTheMessage()
        Using ui As New Ui, frm As FRM_LZ11_001 = Shown(Of FRM_LZ11_001)("LZ11", "txtKikanFr", #12/31/2026#, "txtKikanTo", #12/1/2026#)
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("期間の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LZ11_ListsAProductWithNoValuationMethod()
        ' Both dates are today, since the test types no period and relies on the form's own
        ' starting period.
        Dim d As String = Today.ToString("yyyyMMdd")
        ' TANA_HOU 0 gives product H11Z the missing valuation method that the test name refers to;
        ' its single movement of 5 is in warehouse S11.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S11', N'一一倉庫', N'一一倉庫', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, ZAIKO_YOUHI, SIYO_KBN, JIGYOU_CD, TANA_HOU) VALUES ('0001', 'H11Z', N'一一足場', N'一一足場', 'ｲﾁｲﾁ', 1, 1, '01', 0)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 1101, 1, '110', '1', '" & d & "', '" & d & "', 'H11Z', 1, 'S11', 5)")
        Using ui As New Ui, frm As FRM_LZ11_001 = Shown(Of FRM_LZ11_001)("LZ11", "txtSoukoCd", "S11", "txtHinCdFr", "H11Z", "txtHinCdTo", "H11Z")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Grid(frm), Does.Contain("H11Z"))
        End Using
    End Sub

    <Test>
    Public Sub LZ15_ListsTheProductsHistoryAndWritesTheWorkbook()
        ' The period is only 2026-12-01, the delivery date of order 1601.
        Using ui As New Ui, frm As ProductHistoryForm = Shown(Of ProductHistoryForm)("LZ15", "txtHinCd", "H16", "txtKikanFr", #12/1/2026#, "txtKikanTo", #12/1/2026#)
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Grid(frm), Does.Contain("1601").And.Contains("一六現場"))
            Assert.That(ui.Book(frm, "btnF11", "商品履歴.xlsx"), Does.Contain("1601"))
        End Using
    End Sub

    <Test>
    Public Sub LZ15_MissingProductGetsTheMessage()
        ' No product code is typed, so the search stops at the required-product check.
        Using ui As New Ui, frm As ProductHistoryForm = Shown(Of ProductHistoryForm)("LZ15")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("商品を指定してください"))
        End Using
    End Sub

    <Test>
    Public Sub LG02_ListsTheShipmentsAndPrintsTheDeliveryList()
        Using ui As New Ui, frm As ShippingScheduleForm = Shown(Of ShippingScheduleForm)("LG02", "txtKikanFr", #12/1/2026#, "txtKikanTo", #12/31/2026#)
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' This form's grid is named spd1, not the default spdMain.
            Assert.That(Grid(frm, "spd1"), Does.Contain("一六現場"))
            ui.CloseForms.Add("FRM_COM01_Preview")
            Assert.That(ui.Book(frm, "btnF10", "出庫リスト.xlsx"), Does.Contain("足場板"))
        End Using
    End Sub

    <Test>
    Public Sub LG02_SearchWithNoRowsAfterOneWithRowsTurnsPrintOff()
        Using ui As New Ui, frm As ShippingScheduleForm = Shown(Of ShippingScheduleForm)("LG02", "txtKikanFr", #12/1/2026#, "txtKikanTo", #12/31/2026#)
            ' The December search finds rows, so F10 becomes enabled.
            Ui.Click(frm, "btnSearch")
            Assert.That(Ui.Find(Of Control)(frm, "btnF10").Enabled, [Is].True, String.Join(" / ", ui.Messages))
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanFr").Value = #1/1/2027#
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanTo").Value = #1/31/2027#
            ' January 2027 has no slips; the empty result must turn F10 off again instead of
            ' keeping the state left by the earlier search.
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
            Assert.That(Ui.Find(Of Control)(frm, "btnF10").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub LG02_ReversedPeriodGetsTheMessage()
        Using ui As New Ui, frm As ShippingScheduleForm = Shown(Of ShippingScheduleForm)("LG02", "txtKikanFr", "20261231", "txtKikanTo", "20261201")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("期間の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LZ03_ReversedPeriodGetsTheMessage()
        Using ui As New Ui, frm As StockRepairListForm = Shown(Of StockRepairListForm)("LZ03", "txtKikanFr", "20261231", "txtKikanTo", "20261201")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("期間の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LZ03_ReceiptSubtotalIsWrittenWhenItsLastLineIsHidden()
        ' Receipt 31 has lines of 5 and 0, with the 0 line last; receipt 32 has a single line of
        ' 2. The expected subtotals are 5 and 2.
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, ZAIKO_YOUHI, SIYO_KBN) VALUES ('0001', 'HZ03', N'足場03', 1, 1)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, SOUKO_CD, KENSYU_YMD) VALUES ('0001', 301, 31, '', '20261210')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, SOUKO_CD, KENSYU_YMD) VALUES ('0001', 302, 32, '', '20261211')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 301, 1, 'HZ03', N'足場03', 5)",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 301, 2, 'HZ03', N'足場03', 0)",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 302, 1, 'HZ03', N'足場03', 2)")
        TestServer.Login("LZ03")
        ' Writes both ini settings after login and before the form is shown, so the form reads
        ' them when it opens.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, "FRM_LZ03_001", "KensyuKei", "1")
        Com05.Com05_IniSet(gstrMyPgIniFullPath, "FRM_LZ03_001", "Jogai_Hassei0", "1")
        Using ui As New Ui, frm As StockRepairListForm = Shown(Of StockRepairListForm)("LZ03", "txtKikanFr", "20261201", "txtKikanTo", "20261231", "txtSoukoCd", "")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' Each receipt's subtotal row must appear with its total, including receipt 31, whose
            ' last line is the zero line.
            Assert.That(Grid(frm), Does.Contain("＊ 検収No:31  計 ＊|0|5|").And.Contains("＊ 検収No:32  計 ＊|0|2|"))
        End Using
    End Sub

    <Test>
    Public Sub LG04_ListsRentalsOfTheSupplierAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LG04_001 = Shown(Of FRM_LG04_001)("LG04", "txtKikanFr", #12/1/2026#, "txtKikanTo", #12/31/2026#, "txtSirskCd", "K16")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Grid(frm), Does.Contain("1601").And.Contains("H16"))
            Assert.That(ui.Book(frm, "btnF11", "仕入先別貸出一覧表.xlsx"), Does.Contain("H16"))
        End Using
    End Sub

    <Test>
    Public Sub LG04_PrintKeepsTheSecondReturnOfAShipment()
        Using ui As New Ui, frm As FRM_LG04_001 = Shown(Of FRM_LG04_001)("LG04", "txtKikanFr", #12/1/2026#, "txtKikanTo", #12/31/2026#, "txtSirskCd", "K17")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' The print must keep the second return, dated 2026/12/15 under receipt 1612, and not
            ' only the first.
            Assert.That(ui.Printed(frm, "仕入機材確認表"), Does.Contain("2026/12/15").And.Contains("1612"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LG04_NoMatchingRowsGetsTheMessage()
        ' A site name that no order has, so the search finds no rows.
        Using ui As New Ui, frm As FRM_LG04_001 = Shown(Of FRM_LG04_001)("LG04", "txtKikanFr", "20261201", "txtKikanTo", "20261231", "txtGenbaNm", "存在しない")
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub
End Class
