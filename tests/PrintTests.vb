Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>Logged maintenance lines in DR55, LG01's workbook, F10 of the issue programs on the installed printer, and DL15's WebReport upload.</summary>
<TestFixture>
Public Class PrintTests
    ''' <summary>
    ''' Seeds one data number per program, each checked by its own test: quote 2501 for DL01, order
    ''' 2502 for DL10, sales slip 2503 for DL11, inspection 2504 for DL15, purchase order 2505 for
    ''' DL21 and sales 2506 with request R12 for DL18. It also seeds log version 2501 for DR55, and
    ''' a stock and order for H25 dated relative to today for LG01.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        ' gstrInpJigyou is read when the insert strings below are built, which happens after this
        ' login.
        TestServer.Login("DL01")
        ' Several cross-references matter here. The D55 header for 2501 has no body, while DR56
        ' holds its one line 二五足場. JYU_NO and MIT_NO are stored with leading spaces, while the
        ' tests type plain numbers. The R31, D06 and D07 rows for LG01 are dated 9 days before, 2
        ' days after and 5 days after today.
        Sql("INSERT INTO D55_SEIBI_HD (KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, MNT_YMD) VALUES ('0001', 2501, '2501', '20261205', '2026-12-05 09:00:00')",
            "INSERT INTO DR55_SEIBI_HD_LOG (KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, LOG_FL, MNT_YMD) VALUES ('0001', 2501, '2501', '20261201', 1, '2026-12-01 09:00:00')",
            "INSERT INTO DR56_SEIBI_BD_LOG (KAISYA_CD, SEIBI_DATA_NO, SEIBI_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MNT_YMD) VALUES ('0001', 2501, 1, 'H25', N'二五足場', 4, '2026-12-01 09:00:00')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, NHN_PRN_FL, NHNSEQ_PRN_FL, KENSYU_PRN_FL, HIKITORI_PRN_FL, WR_USER_NAME) VALUES ('0001', 'T25', 'T25', N'二五商事', N'二五', 1, 1, 1, 1, 'wr25')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KIZAI_FL) VALUES ('0001', 'C25', N'二五号車', N'二五号車', 1)",
            "INSERT INTO M57_TANPIN (KAISYA_CD, HIN_CD, SYUTOKU_YMD, JOKYAKU_YMD, SYOZOKU_JIGYOU_CD, CAR_SYU_FL, CAR_KEI_FL) VALUES ('0001', 'C25', '20260401', '', '', 1, 1)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, SEIQ_SIM_YMD, SIME_TIME) VALUES ('0001', 'T25S', 'T25S', N'二五建設', N'二五建', 'ﾆｺﾞ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00')",
            "INSERT INTO LU10_SEIQ (KAISYA_CD, SEQSK_CD) VALUES ('0001', 'T25S')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL) VALUES ('0001', 'Z25', N'売上', '5', 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 2506, 2506, '20261210', '20261299', 'T25S', 'T25S', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, IKKATUZEI, ZEIRIT) VALUES ('0001', 2506, 1, 1, 'Z25', 'H25', N'二五足場', 4, 1750, 7000, 7000, 700, 10)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, IKKATUZEI) VALUES ('0001', 2506, 'Z25', '5', '20261299', 'T25S', 'T25S', 1, 7000, 700)",
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM) VALUES ('0001', 'K25', N'二五工業', N'二五')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL) VALUES ('0001', 2502, '     2502', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, SUR, TANKA) VALUES ('0001', 2502, 1, 1, 0, 'H25', N'二五足場', 6, 100)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SYUKKA_SUR, HAIT_YMD) VALUES ('0001', 2502, 2502, 1, '     2502', 'T25', 'H25', N'二五足場', 'R25', 6, '20261203')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, SIME_TYPE, KEIZOKU_FL, CHG_YMD) VALUES ('0001', 2503, 2503, 2503, '20261203', '20261203', 'T25', N'二五商事', N'二五現場', 2, 0, '2026/12/03 09:00:00')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 2503, 1, 1, 'H25B', N'二五単管', 3, 1500, 4500, 4500)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, KENSYU_YMD, LEASE_END_YMD, TOKSK_CD, TOKSK_NM1, GENBA_CD) VALUES ('0001', 2504, 2504, '20261204', '20261130', 'T25', N'二五商事', 'G25')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 2504, 1, 'H25', N'二五足場', 8)",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, HTU_STATE, DENHA_FL, DEN_YMD, SIRSK_CD, SIRSK_NM1) VALUES ('0001', 2505, '250005', 2, '0', '20261205', 'K25', N'二五工業')",
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN) VALUES ('0001', 2505, 1, '250005', '110', 'H25', N'二五足場', 9, 300, 2700)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN, NOUHIN_PRIN_FL) VALUES ('0001', 'H25', N'二五足場', N'二五足場', 1, 1, 1), ('0001', 'H25B', N'二五単管', N'二五単管', 1, 1, 1)",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL, MIT_STATE) VALUES ('0001', 2501, '     2501', '20261201', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0, 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'R25', N'レンタル', 101)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, INOUT_YMD, HIN_CD, SOUKO_CD, SUR) VALUES ('0001', 2501, 1, '010', '" & Today.AddDays(-9).ToString("yyyyMMdd") & "', 'H25', 'S25', 20)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, HAIT_YMD) VALUES ('0001', 2501, '2501', 'T25', '" & Today.AddDays(2).ToString("yyyyMMdd") & "')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, DENKU_CD, HIN_SYU_CD, SOUKO_CD, SUR, HENK_YMD, SYUKKA_FL) VALUES ('0001', 2501, 1, 'H25', '410', 'R25', 'S25', 3, '" & Today.AddDays(5).ToString("yyyyMMdd") & "', 0)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MIT_NO, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, LOSS_FL) VALUES ('0001', 2501, '     2501', 1, 'H25', N'二五足場', 2, 1250, 2500, 0)")
    End Sub

    ''' <summary>Ends as the programs' FK01_Finalize does and logs back in as the run's default.</summary>
    <OneTimeTearDown>
    Public Sub Finish()
        ' Lists every program ID these tests log in as or open, clearing each with an empty second
        ' argument.
        For Each pg As String In {"DR55", "LG01", "DL01", "DL10", "DL11", "DL13", "DL15", "DL18", "DL21", "LG06"}
            FK01_FncClear_PGID(pg, "")
        Next
        ' Without an argument the login returns to the run's default program, so fixtures that run
        ' later do not inherit the last program here.
        TestServer.Login()
    End Sub

    ''' <summary>Presses F10 with preview on or off and returns the cells of the workbooks it saved to Tmp.</summary>
    Private Shared Function Printed(ByVal ui As Ui, ByVal frm As Form, ByVal preview As Boolean) As String
        ' Registers the preview window by name before F10. The True pass opens it, and it is then
        ' among ui.CloseForms.
        ui.CloseForms.Add("FRM_COM01_Preview")
        ' Clears earlier workbooks first. Otherwise a file left by a previous press or test could
        ' satisfy the Contains checks on its own.
        For Each f As String In IO.Directory.GetFiles(gstrMyTmpDirNm, "*.xlsx")
            IO.File.Delete(f)
        Next
        ' The checkbox is set on every call, so the False pass and the True pass each get the mode
        ' they ask for, whatever the previous pass left.
        Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = preview
        Ui.Press(frm, "btnF10")
        ' The workbooks are listed only after the wait, so output written after the press is
        ' included.
        Ui.Wait(frm)
        Dim books() As String = IO.Directory.GetFiles(gstrMyTmpDirNm, "*.xlsx")
        ' When nothing was saved, the messages joined by " / " become the failure text and show
        ' why the print stopped.
        Assert.That(books, [Is].Not.Empty, String.Join(" / ", ui.Messages))
        ' Each workbook adds its file name and then its cells, all pipe-joined. For example,
        ' "見積書.xlsx|…|2,500|…" lets one string answer both name and value checks.
        Return String.Join("|", books.Select(Function(b) IO.Path.GetFileName(b) & "|" & Cells(b)))
    End Function

    Private Shared Function Cells(ByVal path As String) As String
        Using pkg As New ExcelPackage(New IO.FileInfo(path))
            ' Reads every worksheet's used range and takes each cell's displayed Text. Number
            ' formats therefore apply, which is why the tests look for "2,500" rather than "2500".
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    <Test>
    Public Sub DR55_LoggedVersionShowsItsLines()
        Using ui As New Ui, frm As MaintenanceHistoryForm = Ui.Shown(Of MaintenanceHistoryForm)("DR55")
            Dim txt As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo")
            ' Text is set together with Modified = True, because the Enter key below reaches
            ' txtDenNo_KeyDown by direct invocation rather than by typing.
            txt.Text = "2501" : txt.Modified = True
            Ui.Invoke(frm, "txtDenNo_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            ' Only the DR56 log holds a line for 2501, so finding 二五足場 after moving to the first
            ' version shows the logged version's lines.
            Ui.Click(frm, "btnMoveFirst")
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spd1")
            Assert.That(ui.Messages, [Is].Empty)
            ' Has.Member needs one cell whose whole text equals 二五足場, not a substring.
            Assert.That(Enumerable.Range(0, sh.RowCount).SelectMany(Function(r) Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text)), Has.Member("二五足場"))
        End Using
    End Sub

    ''' <summary>F11 saves the schedule where the save dialog points; the system's xlsx program, which opens it next, is not here.</summary>
    <Test>
    Public Sub LG01_ExcelWorkbookHoldsNoMarkerText()
        Using ui As New Ui, frm As ProductSchedule = Ui.Shown(Of ProductSchedule)("LG01")
            Ui.Find(Of Ctl_GcCdBox)(frm, "txtHinCd").Text = "H25"
            Ui.Click(frm, "btnSearch")
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "商品予定表.xlsx")
            ' Deleting first means Cells reads this run's file. File.Delete does not throw when
            ' the file is absent.
            IO.File.Delete(path)
            ' The WinForms timer ticks on the UI thread while the save dialog's modal loop runs.
            ' Every 200 ms it clicks the Save button of any open DialogForm. The Using disposes
            ' the timer once F11 returns.
            Using t As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType.Name = "DialogForm").ToList().ForEach(Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Save")).PerformClick())
                Ui.Click(frm, "btnF11")
            End Using
            Dim txt As String = Cells(path)
            ' "2501" comes from the seeded order 2501 for H25, and the workbook must contain no
            ' "**".
            Assert.That(txt, Does.Contain("2501").And.Not.Contain("**"))
        End Using
    End Sub

    <Test>
    Public Sub DL01_F10PrintsTheQuoteDirectAndWithPreview()
        Using ui As New Ui, frm As FRM_DL01_001 = Ui.Shown(Of FRM_DL01_001)("DL01")
            Ui.Find(Of Control)(frm, "txtMitNoFr").Text = "2501"
            Ui.Find(Of Control)(frm, "txtMitNoTo").Text = "2501"
            Ui.Click(frm, "btnSearch")
            ' Runs the direct print first and then the preview, on the same search result.
            For Each preview As Boolean In {False, True}
                ' Selects the block at row 0, column 0, one row by one column, so the first quote
                ' row is marked before each press.
                Ui.Sheet(frm, "spdBody").AddSelection(0, 0, 1, 1)
                ' "2,500" is the seeded line amount, 2 × 1250.
                Assert.That(Printed(ui, frm, preview), Does.Contain("見積書.xlsx").And.Contains("二五足場").And.Contains("2,500"))
            Next
        End Using
    End Sub

    ''' <summary>The quote leaves out a line whose item has the print flag off and keeps a line without an item code.</summary>
    <Test>
    Public Sub DL01_QuoteLeavesOutItemsNotForPrinting()
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, NOUHIN_PRIN_FL) VALUES ('0001', 'H25N', N'二五非印字', N'二五非印字', 0)",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL, MIT_STATE) VALUES ('0001', 2509, '     2509', '20261209', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0, 1)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, MIT_NO, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, LOSS_FL) VALUES ('0001', 2509, 1, '     2509', 1, 'H25', N'二五足場', 2, 1250, 2500, 0), ('0001', 2509, 2, '     2509', 2, 'H25N', N'二五非印字', 1, 300, 300, 0), ('0001', 2509, 3, '     2509', 3, '', N'二五諸経費', 1, 500, 500, 0)")
        Using ui As New Ui, frm As FRM_DL01_001 = Opened(Of FRM_DL01_001)("DL01", {"txtMitNoFr", "2509", "txtMitNoTo", "2509"}, "btnSearch")
            Ui.Sheet(frm, "spdBody").AddSelection(0, 0, 1, 1)
            Assert.That(Printed(ui, frm, False), Does.Contain("二五足場").And.Contains("二五諸経費").And.Not.Contains("二五非印字"))
        End Using
    End Sub

    ''' <summary>Shows the program's form, sets the texts given as name, value pairs and presses the named buttons.</summary>
    Private Shared Function Opened(Of T As Form)(ByVal pgId As String, ByVal inputs() As String, ParamArray ByVal buttons() As String) As T
        ' The login happens before the form is built, so the form starts under its own program ID.
        TestServer.Login(pgId)
        ' CreateInstance needs T to have a public parameterless constructor.
        Dim frm As T = Activator.CreateInstance(Of T)()
        frm.Show()
        ' Lets the messages queued by showing the form run before any input is typed.
        Application.DoEvents()
        ' Reads inputs as name, value pairs. An array of odd length would make inputs(i + 1) go
        ' out of range.
        For i As Integer = 0 To inputs.Length - 1 Step 2
            Dim c As Control = Ui.Find(Of Control)(frm, inputs(i))
            ' The cast makes the call bind to the Text member of Ctl_GcColorDate itself, rather
            ' than to Control.Text.
            If TypeOf c Is Ctl_GcColorDate Then CType(c, Ctl_GcColorDate).Text = inputs(i + 1) Else c.Text = inputs(i + 1)
        Next
        ' Buttons are clicked in the order given. DL15 and DL21 pass rdoHakkoAll before btnSearch
        ' so the search runs with that option chosen.
        For Each b As String In buttons
            Ui.Click(frm, b)
        Next
        Return frm
    End Function

    <Test>
    Public Sub DL10_F10PrintsTheDeliveryNoteDirectAndWithPreview()
        ' Searches order 2502, whose seeded shipment of six 二五足場 gives the note its line.
        Using ui As New Ui, frm As DeliveryNoteForm = Opened(Of DeliveryNoteForm)("DL10", {"txtJyuNoFr", "2502", "txtJyuNoTo", "2502"}, "btnSearch")
            For Each preview As Boolean In {False, True}
                ' All rows are chosen again before each press, so both the direct pass and the
                ' preview pass print the order.
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, preview), Does.Contain("二五足場").And.Contains("2502"))
            Next
        End Using
    End Sub

    ''' <summary>Shipping instructions for an order whose first line is a 412 line, which they leave out, start their page at the next line.</summary>
    <Test>
    Public Sub DL10_ShippingInstructionsAfterA412FirstLine()
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL) VALUES ('0001', 2507, '     2507', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA) VALUES ('0001', 2507, 1, 1, 0, '412', 'H25', N'二五足場', 6, 100), ('0001', 2507, 2, 2, 0, '', 'H25B', N'二五単管', 4, 100)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SYUKKA_SUR, HAIT_YMD) VALUES ('0001', 2507, 2507, 1, '     2507', 'T25', 'H25', N'二五足場', 'R25', 6, '20261207'), ('0001', 2508, 2507, 2, '     2507', 'T25', 'H25B', N'二五単管', 'R25', 4, '20261207')")
        Using ui As New Ui, frm As DeliveryNoteForm = Opened(Of DeliveryNoteForm)("DL10", {"txtJyuNoFr", "2507", "txtJyuNoTo", "2507"}, "btnSearch")
            Try
                ' Only the shipping instructions, index 2 of the printer's documents.
                For i As Integer = 0 To 4
                    ' m_chkInsatuOn is shared and holds five checkboxes. Only index 2 is left
                    ' checked.
                    DeliveryDocumentPrinter.m_chkInsatuOn(i).Checked = (i = 2)
                Next
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, False), Does.Contain("出荷指示書.xlsx").And.Contains("二五単管"))
            Finally
                ' The Finally puts all five back to checked. They are shared, so a failed
                ' assertion must not leave other tests printing a single document.
                For i As Integer = 0 To 4
                    DeliveryDocumentPrinter.m_chkInsatuOn(i).Checked = True
                Next
            End Try
        End Using
    End Sub

    ''' <summary>F7 with WebReport on, for two orders of which only one customer is a WebReport user: only the uploaded order is marked issued.</summary>
    <Test>
    Public Sub DL10_F7MarksOnlyTheUploadedOrderIssued()
        ' Turns WebReport on and adds the user wr25, which matches T25's WR_USER_NAME. T25W is
        ' given wr26, which has no WR_USER row. So order 2514 (T25) can be uploaded and 2515
        ' (T25W) cannot.
        Sql("UPDATE C15_UNYO SET UNYO_VAL = '1' WHERE UNYO_KEY = 'WR_OPTION'",
            "INSERT INTO WR_KEIYAKU (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_STORAGE (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_USER (USER_NAME) VALUES ('wr25')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, NHN_PRN_FL, WR_USER_NAME) VALUES ('0001', 'T25W', 'T25W', N'二五工務', N'二五工', 1, 'wr26')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL) VALUES ('0001', 2514, '     2514', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0), ('0001', 2515, '     2515', 'T25W', N'二五工務', N'二五現場', '" & gstrInpJigyou & "', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, SUR, TANKA) VALUES ('0001', 2514, 1, 1, 0, 'H25', N'二五足場', 6, 100), ('0001', 2515, 1, 1, 0, 'H25', N'二五足場', 5, 100)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SYUKKA_SUR, HAIT_YMD) VALUES ('0001', 2514, 2514, 1, '     2514', 'T25', 'H25', N'二五足場', 'R25', 6, '20261214'), ('0001', 2515, 2515, 1, '     2515', 'T25W', 'H25', N'二五足場', 'R25', 5, '20261214')")
        Try
            ' Searches orders 2514 through 2515 and chooses both before F7.
            Using ui As New Ui, frm As DeliveryNoteForm = Opened(Of DeliveryNoteForm)("DL10", {"txtJyuNoFr", "2514", "txtJyuNoTo", "2515"}, "btnSearch", "btnAllChoose")
                Ui.Press(frm, "btnF7")
                Ui.Wait(frm)
                ' The expected "1|0" reads as DENHA_FL 1 for 2514 and 0 for 2515.
                Assert.That(Val("SELECT DENHA_FL FROM D06_JYU_HD WHERE JDATA_NO = 2514") & "|" & Val("SELECT DENHA_FL FROM D06_JYU_HD WHERE JDATA_NO = 2515"), [Is].EqualTo("1|0"), String.Join(" / ", ui.Messages))
            End Using
        Finally
            ' Turns the option off and empties all three WebReport tables, not only the K25 rows
            ' inserted here.
            Sql("UPDATE C15_UNYO SET UNYO_VAL = '0' WHERE UNYO_KEY = 'WR_OPTION'", "DELETE FROM WR_KEIYAKU", "DELETE FROM WR_STORAGE", "DELETE FROM WR_USER")
        End Try
    End Sub

    ''' <summary>A quick issue from order entry with WebReport on, the sokuden upload flag on and the normal upload flags off: the upload is skipped with its message and the delivery note still prints.</summary>
    <Test>
    Public Sub DL10_SokudenWithNormalUploadFlagsOffStillPrints()
        ' Deletes the DL10 WrNouhinSei rows before inserting them, so only these two remain: the
        ' normal flag at '0' and the _Sd flag at '1'.
        Sql("UPDATE C15_UNYO SET UNYO_VAL = '1' WHERE UNYO_KEY = 'WR_OPTION'",
            "INSERT INTO WR_KEIYAKU (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_STORAGE (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_USER (USER_NAME) VALUES ('wr25')",
            "DELETE FROM C15_UNYO WHERE PG_ID = 'DL10' AND UNYO_KEY LIKE 'WrNouhinSei%'", "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, INPMAN) VALUES ('0001', 'DL10', '', 'WrNouhinSei', 'WrNouhinSei', 'WrNouhinSei', '0', '1', '1', '0001'), ('0001', 'DL10', '', 'WrNouhinSei_Sd', 'WrNouhinSei_Sd', 'WrNouhinSei_Sd', '1', '1', '1', '0001')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL) VALUES ('0001', 2516, '     2516', 'T25', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, SUR, TANKA) VALUES ('0001', 2516, 1, 1, 0, 'H25B', N'二五単管', 7, 100)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SYUKKA_SUR, HAIT_YMD) VALUES ('0001', 2516, 2516, 1, '     2516', 'T25', 'H25B', N'二五単管', 'R25', 7, '20261216')")
        Try
            ' No form is opened in this test, so the login sets DL10 before calling the printer
            ' directly.
            TestServer.Login("DL10")
            For Each f As String In IO.Directory.GetFiles(gstrMyTmpDirNm, "*.xlsx")
                IO.File.Delete(f)
            Next
            ' Answer = Yes makes the Ui helper reply Yes to the confirmations raised during the
            ' print.
            Using ui As New Ui With {.Answer = DialogResult.Yes}
                ui.CloseForms.Add("FRM_COM01_Preview")
                Dim msg As String = ""
                ' PrintJikko_DL10 is called for order 2516 and must return 0. Any text it leaves
                ' in msg becomes the failure text.
                Assert.That(DeliveryDocumentPrinter.PrintJikko_DL10(Nothing, 2516, False, msg), [Is].EqualTo(0), msg)
                Assert.That(ui.Messages, Has.Some.Contains("アップロードはスキップします"))
                ' Only workbooks written by this call exist, because Tmp was emptied above.
                Assert.That(IO.Directory.GetFiles(gstrMyTmpDirNm, "*.xlsx").Select(Function(b) Cells(b)), Has.Some.Contains("二五単管"))
            End Using
        Finally
            ' Removes every DL10 WrNouhinSei row along with the WebReport setup, so later DL10
            ' tests see the flags as they were before.
            Sql("UPDATE C15_UNYO SET UNYO_VAL = '0' WHERE UNYO_KEY = 'WR_OPTION'", "DELETE FROM WR_KEIYAKU", "DELETE FROM WR_STORAGE", "DELETE FROM WR_USER", "DELETE FROM C15_UNYO WHERE PG_ID = 'DL10' AND UNYO_KEY LIKE 'WrNouhinSei%'")
        End Try
    End Sub

    <Test>
    Public Sub DL11_F10PrintsTheDeliveryInvoiceDirectAndWithPreview()
        ' Narrows to delivery date 20261203 and customer T25, which selects sales slip 2503. Its
        ' line gives 3 × 1500 = "4,500".
        Using ui As New Ui, frm As FRM_DL11_001 = Opened(Of FRM_DL11_001)("DL11", {"txtHaitYmdFr", "20261203", "txtHaitYmdTo", "20261203", "txtTokskCd", "T25"}, "btnSearch")
            For Each preview As Boolean In {False, True}
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, preview), Does.Contain("二五単管").And.Contains("4,500"))
            Next
        End Using
    End Sub

    ''' <summary>A rental line that is the slip's last line prints its rental period.</summary>
    <Test>
    Public Sub DL11_LastRentalLinePrintsItsPeriod()
        ' Slip 2508 has one R25 line, which is also its last line, covering 20261201 to 20261207
        ' with NISSU 7. The note should print it as "2026/12/01 ～ 2026/12/07 : 7日".
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, SIME_TYPE, KEIZOKU_FL, CHG_YMD) VALUES ('0001', 2508, 2508, 2508, '20261208', '20261208', 'T25', N'二五商事', N'二五現場', 2, 0, '2026/12/08 09:00:00')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, KIN, ZEIOFF, KIKAN_FROM, KIKAN_TO, NISSU) VALUES ('0001', 2508, 1, 1, 'H25', N'二五足場', 'R25', 2, 700, 1400, 1400, '20261201', '20261207', 7)")
        Using ui As New Ui, frm As FRM_DL11_001 = Opened(Of FRM_DL11_001)("DL11", {"txtHaitYmdFr", "20261208", "txtHaitYmdTo", "20261208", "txtTokskCd", "T25"}, "btnSearch")
            Ui.Click(frm, "btnAllChoose")
            Assert.That(Printed(ui, frm, False), Does.Contain("2026/12/01 ～ 2026/12/07 : 7日"))
        End Using
    End Sub

    <Test>
    Public Sub DL13_F10PrintsThePickupSlipDirectAndWithPreview()
        ' The pickup slip is read for T25 on 20261210. The seeded shipment to T25 has SYUKKA_SUR 6
        ' of 二五足場.
        Using ui As New Ui, frm As FRM_DL13_001 = Opened(Of FRM_DL13_001)("DL13", {"txtTokskCd", "T25", "txtTokskNm1", "二五商事", "txtHiktoriYmd", "20261210", "txtTanCd", "0001"}, "btnReadKasi")
            For Each preview As Boolean In {False, True}
                Assert.That(Printed(ui, frm, preview), Does.Contain("二五足場").And.Contains("6"))
            Next
        End Using
    End Sub

    <Test>
    Public Sub DL15_F10PrintsTheInspectionReportDirectAndWithPreview()
        ' Inspection 2504 for T25 has 8 of 二五足場, and its number must appear in the workbook.
        Using ui As New Ui, frm As FRM_DL15_001 = Opened(Of FRM_DL15_001)("DL15", {"txtTokskCd", "T25"}, "rdoHakkoAll", "btnSearch")
            For Each preview As Boolean In {False, True}
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, preview), Does.Contain("二五足場").And.Contains("2504"))
            Next
        End Using
    End Sub

    <Test>
    Public Sub DL21_F10PrintsThePurchaseOrderDirectAndWithPreview()
        ' Purchase order 250005 has one line of 9 × 300, printed as "2,700".
        Using ui As New Ui, frm As FRM_DL21_001 = Opened(Of FRM_DL21_001)("DL21", {"txtHtuNoFr", "250005", "txtHtuNoTo", "250005"}, "rdoHakkoAll", "btnSearch")
            For Each preview As Boolean In {False, True}
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, preview), Does.Contain("二五足場").And.Contains("2,700"))
            Next
        End Using
    End Sub

    ''' <summary>With slip merging on, three alike purchase orders print as one with the lines of all three.</summary>
    <Test>
    Public Sub DL21_ThreeMergedOrdersPrintAllTheirLines()
        ' Sets SYUYAKU_ON to '1' for DL21. The three orders share supplier K25, date 20261211 and
        ' state 2, and their lines 甲, 乙 and 丙 differ only in quantity.
        Sql("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, INPMAN) VALUES ('0001', 'DL21', '', 'SYUYAKU_ON', 'SYUYAKU_ON', 'SYUYAKU_ON', '1', '1', '1', '0001')",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, HTU_STATE, DENHA_FL, DEN_YMD, SIRSK_CD, SIRSK_NM1) VALUES ('0001', 2511, '250011', 2, '0', '20261211', 'K25', N'二五工業'), ('0001', 2512, '250012', 2, '0', '20261211', 'K25', N'二五工業'), ('0001', 2513, '250013', 2, '0', '20261211', 'K25', N'二五工業')",
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN) VALUES ('0001', 2511, 1, '250011', '110', 'H25', N'二五足場甲', 1, 300, 300), ('0001', 2512, 1, '250012', '110', 'H25', N'二五足場乙', 2, 300, 600), ('0001', 2513, 1, '250013', '110', 'H25', N'二五足場丙', 3, 300, 900)")
        Try
            Using ui As New Ui, frm As FRM_DL21_001 = Opened(Of FRM_DL21_001)("DL21", {"txtHtuNoFr", "250011", "txtHtuNoTo", "250013"}, "rdoHakkoAll", "btnSearch")
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, False), Does.Contain("二五足場甲").And.Contains("二五足場乙").And.Contains("二五足場丙"))
            End Using
        Finally
            ' Removing the row in the Finally keeps merging off for the single-order DL21 test.
            Sql("DELETE FROM C15_UNYO WHERE PG_ID = 'DL21' AND UNYO_KEY = 'SYUYAKU_ON'")
        End Try
    End Sub

    <Test>
    Public Sub DL18_F10PrintsTheInvoiceDirectAndWithPreview()
        ' Closing date 20261231 and requester T25S select the R12 request of sales 2506. "7,700"
        ' is ZEIOFF 7000 plus IKKATUZEI 700.
        Using ui As New Ui, frm As InvoicePrintForm = Opened(Of InvoicePrintForm)("DL18", {"txtSimeDate", "20261231", "txtSeqskCdFr", "T25S"}, "btnSearch")
            For Each preview As Boolean In {False, True}
                Ui.Click(frm, "btnAllChoose")
                Assert.That(Printed(ui, frm, preview), Does.Contain("請求書.xlsx").And.Contains("二五建設").And.Contains("7,700"))
            Next
        End Using
    End Sub

    <Test>
    Public Sub LG06_F10PrintsBothReportsDirectAndWithPreview()
        ' No button is pressed. The fiscal year alone is given, and F10 in Printed does the rest.
        Using ui As New Ui, frm As FRM_LG06_001 = Opened(Of FRM_LG06_001)("LG06", {"txtNendo", "2026"})
            For Each preview As Boolean In {False, True}
                ' Fiscal 2026 ends on 31 March 2027, and 2027 is Reiwa 9 (2027 − 2018). Vehicle
                ' C25, acquired 20260401, has both CAR_SYU_FL and CAR_KEI_FL set to 1.
                Assert.That(Printed(ui, frm, preview), Does.Contain("事務所別車種別配置車両一覧表.xlsx").And.Contains("令和9年03月31日|1|1|"))
            Next
        End Using
    End Sub

    ''' <summary>F7 with WebReport on: the inspection report goes into the ledger of the WebReport database (a site with a contract, a storage and the customer's user).</summary>
    <Test>
    Public Sub DL15_F7UploadsTheReportToWebReport()
        ' The WebReport user wr25 matches the WR_USER_NAME seeded for T25, the customer of
        ' inspection 2504.
        Sql("UPDATE C15_UNYO SET UNYO_VAL = '1' WHERE UNYO_KEY = 'WR_OPTION'",
            "INSERT INTO WR_KEIYAKU (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_STORAGE (WR_KEIYAKU_ID) VALUES ('K25')", "INSERT INTO WR_USER (USER_NAME) VALUES ('wr25')")
        Try
            Using ui As New Ui, frm As FRM_DL15_001 = Opened(Of FRM_DL15_001)("DL15", {"txtTokskCd", "T25"}, "rdoHakkoAll", "btnSearch", "btnAllChoose")
                Ui.Press(frm, "btnF7")
                Ui.Wait(frm)
                ' Concatenates four WRTRN2 columns so one comparison checks customer, user, slip
                ' number and program name. DATA_NO is matched as the string '2504'.
                Assert.That(Val("SELECT TORIHIKISK_CD + '|' + USER_NAME + '|' + DEN_NO + '|' + PG_NM FROM WRTRN2 WHERE PG_ID = 'DL15' AND DATA_NO = '2504'"), [Is].EqualTo("T25|wr25|2504|検収報告書"), String.Join(" / ", ui.Messages))
            End Using
        Finally
            ' Turns the option off and clears the WebReport tables even when the upload or the
            ' assertion fails.
            Sql("UPDATE C15_UNYO SET UNYO_VAL = '0' WHERE UNYO_KEY = 'WR_OPTION'", "DELETE FROM WR_KEIYAKU", "DELETE FROM WR_STORAGE", "DELETE FROM WR_USER")
        End Try
    End Sub
End Class
