Imports NUnit.Framework

''' <summary>The C# update-history inquiries DR21, DR31 and DR41 and the collection report LU19 through their own forms.</summary>
<TestFixture>
Public Class UpdateHistoryTests
    ''' <summary>
    ''' Each inquiry form is driven the way a user would drive it, and the tests check what it
    ''' shows. Data seeds the rows once for the whole fixture. Enter types a slip number and runs
    ''' the form's private KeyDown handler with Enter. Lbl reads a named control's text from
    ''' anywhere in the form. Each test opens a form with Ui.Shown, then checks labels, spread cells
    ''' and the messages that Ui collected. The LU19 tests instead fill the month and staff fields,
    ''' press function-key buttons and read back the workbook the form wrote, using EPPlus.
    ''' </summary>
    Private Shared Function Lbl(ByVal frm As Form, ByVal name As String) As String
        ' The search descends into nested containers and takes the first match, so a renamed
        ' control throws an index error instead of reading as empty.
        Return frm.Controls.Find(name, True)(0).Text
    End Function

    ''' <summary>Types the slip number and presses Enter in it.</summary>
    Private Shared Sub Enter(ByVal frm As Form, ByVal no As String)
        ' Setting Text does not run the lookup by itself; the handler call on the next line does.
        Ui.Find(Of Control)(frm, "txtDenNo").Text = no
        ' The private handler is invoked by reflection with the text box as sender, so the lookup
        ' runs without focus or a real key message; if the handler is renamed, GetMethod returns
        ' Nothing and the call throws.
        frm.GetType.GetMethod("txtDenNo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Ui.Find(Of Control)(frm, "txtDenNo"), New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' This runs once before every test in the fixture, so all tests share these rows and none of
    ''' them writes to slip 1101.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("DR41")
        ' Slip 1101 gets two versions in each inquiry, which is why every count label expects 2.
        ' DR31 has two body lines stamped with the later time: 300 on the GYO_SYU_FL 0 line and 30
        ' on the GYO_SYU_FL 1 line. Slip 1102 exists only in the current tables, with KIN 1000 and
        ' ZEI 100. The R13 row reaches staff T11 through customer T11's EIG_TNT_CD.
        Sql("INSERT INTO DR41_NYUSYU_HD_LOG (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TEKI_NM, LOG_FL, MNT_YMD) VALUES ('0001', 1101, 1101, '20261201', N'最初の摘要', 1, '2026/12/01 09:00:00')",
            "INSERT INTO DR42_NYUSYU_BD_LOG (KAISYA_CD, DATA_NO, LINE_NO, HIN_CD, SUR, MNT_YMD) VALUES ('0001', 1101, 1, 'T11A', 3, '2026/12/01 09:00:00')",
            "INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TEKI_NM, MNT_YMD) VALUES ('0001', 1101, 1101, '20261202', N'今の摘要', '2026/12/02 09:00:00')",
            "INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, LINE_NO, HIN_CD, SUR) VALUES ('0001', 1101, 1, 'T11B', 5)",
            "INSERT INTO DR21_HTU_HD_LOG (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_NM1, LOG_FL, MNT_YMD) VALUES ('0001', 1101, 'T1101', '20261201', N'旧資材', 1, '2026/12/01 09:00:00')",
            "INSERT INTO DR22_HTU_BD_LOG (KAISYA_CD, HDATA_NO, LINE_NO, HIN_CD, SUR, KIN, MNT_YMD) VALUES ('0001', 1101, 1, 'T11A', 2, 200, '2026/12/01 09:00:00')",
            "INSERT INTO DR21_HTU_HD_LOG (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_NM1, LOG_FL, MNT_YMD) VALUES ('0001', 1101, 'T1101', '20261202', N'新資材', 2, '2026/12/02 09:00:00')",
            "INSERT INTO DR22_HTU_BD_LOG (KAISYA_CD, HDATA_NO, LINE_NO, HIN_CD, SUR, KIN, MNT_YMD) VALUES ('0001', 1101, 1, 'T11B', 4, 400, '2026/12/02 09:00:00')",
            "INSERT INTO DR31_SIR_HD_LOG (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_NM1, LOG_FL, MNT_YMD) VALUES ('0001', 1101, 1101, '20261201', N'旧仕入先', 1, '2026/12/01 09:00:00'), ('0001', 1101, 1101, '20261202', N'新仕入先', 2, '2026/12/02 09:00:00')",
            "INSERT INTO DR32_SIR_BD_LOG (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, GYO_SYU_FL, HIN_CD, KIN, MNT_YMD) VALUES ('0001', 1101, 1, 1, 0, 'T11A', 300, '2026/12/02 09:00:00'), ('0001', 1101, 1, 1, 1, '', 30, '2026/12/02 09:00:00')",
            "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_NM1, TAX_PROC_FL) VALUES ('0001', 1102, 1102, '20261203', N'外税仕入先', 1)",
            "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, GYO_SYU_FL, HIN_CD, KIN, ZEI) VALUES ('0001', 1102, 1, 1, 0, 'T11A', 1000, 100)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, EIG_TNT_CD) VALUES ('0001', 'T11', N'一一建設', 'T11')",
            "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, SEIQ_ZAN, KAISYU_KIN) VALUES ('0001', 'T11', 1101, '20261130', '20261210', 1, 5000, 5000)")
    End Sub

    <Test>
    Public Sub DR41_SlipNoShowsItsHistoryAndMovesFirstAndLast()
        Using ui As New Ui, frm As FRM_DR41_001 = Ui.Shown(Of FRM_DR41_001)("DR41")
            Enter(frm, "1101")
            ' An empty message list means the slip was found without any warning.
            Assert.That(ui.Messages, [Is].Empty)
            ' The two versions are the single log row plus the current D41 row.
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            ' The newest version is shown first, so the text comes from the current header and not
            ' from the log.
            Assert.That(Lbl(frm, "lblTekiNm"), [Is].EqualTo("今の摘要"))
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("1"))
            Assert.That(Lbl(frm, "lblTekiNm"), [Is].EqualTo("最初の摘要"))
            ' Column 1 of the first body row holds the product code; at the first version this is
            ' the log body's T11A, not the current T11B.
            Assert.That(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdBody").ActiveSheet.Cells(0, 1).Text, [Is].EqualTo("T11A"))
            ' Next moves the position from 1 to 2.
            Ui.Click(frm, "btnMoveNext")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("2"))
        End Using
    End Sub

    <Test>
    Public Sub DR41_EmptyOrUnknownSlipNoGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_DR41_001 = Ui.Shown(Of FRM_DR41_001)("DR41")
            Enter(frm, "")
            Enter(frm, "999999")
            ' The whole list is compared, so the empty entry and the unknown entry must each raise
            ' exactly one message, in this order.
            Assert.That(ui.Messages, [Is].EqualTo({"伝票Noを入力して下さい。", "入力された伝票Noは存在しません。"}))
        End Using
    End Sub

    <Test>
    Public Sub DR21_SlipNoShowsItsHistoryAndMovesFirstAndLast()
        Using ui As New Ui, frm As FRM_DR21_001 = Ui.Shown(Of FRM_DR21_001)("DR21")
            ' DR21 looks up the HTU_NO text, not the numeric HDATA_NO.
            Enter(frm, "T1101")
            Assert.That(ui.Messages, [Is].Empty)
            ' Both versions come from the log table; T1101 has no current D21 row.
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            ' The LOG_FL 2 row is the newest, so it is shown first.
            Assert.That(Lbl(frm, "lblSirskNm1"), [Is].EqualTo("新資材"))
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblSirskNm1"), [Is].EqualTo("旧資材"))
            ' The first version's total is its one body line, KIN 200.
            Assert.That(Lbl(frm, "lblGokeikin"), [Is].EqualTo("200"))
            Ui.Click(frm, "btnMoveLast")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("2"))
            Enter(frm, "NONE")
            ' Only one message is expected, which also shows that the successful lookup before it
            ' raised none.
            Assert.That(ui.Messages, [Is].EqualTo({"入力された伝票Noは存在しません。"}))
        End Using
    End Sub

    <Test>
    Public Sub DR31_SlipNoShowsItsHistoryWithTheBasicLineInTheTotal()
        Using ui As New Ui, frm As FRM_DR31_001 = Ui.Shown(Of FRM_DR31_001)("DR31")
            Enter(frm, "1101")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            Assert.That(Lbl(frm, "lblSirskNm1"), [Is].EqualTo("新仕入先"))
            ' The total is 300 from the GYO_SYU_FL 0 line plus 30 from the GYO_SYU_FL 1 line,
            ' giving 330.
            Assert.That(Lbl(frm, "lblGokeikin"), [Is].EqualTo("330"))
            Ui.Click(frm, "btnMovePrevious")
            Assert.That(Lbl(frm, "lblSirskNm1"), [Is].EqualTo("旧仕入先"))
            ' Both body lines carry the later version's time, so the older version totals 0.
            Assert.That(Lbl(frm, "lblGokeikin"), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub DR31_SlipTaxedOutsidePerSlipHasItsTaxInTheTotal()
        Using ui As New Ui, frm As FRM_DR31_001 = Ui.Shown(Of FRM_DR31_001)("DR31")
            Enter(frm, "1102")
            ' With TAX_PROC_FL 1 the total is KIN 1000 plus ZEI 100, shown with a thousands
            ' separator; the messages are attached to help diagnose a failure.
            Assert.That(Lbl(frm, "lblGokeikin"), [Is].EqualTo("1,100"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU19_AggregatesByStaffAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LU19_001 = Ui.Shown(Of FRM_LU19_001)("LU19")
            ' The seeded R13 row's KAISYU_YMD falls within this month.
            Ui.Find(Of TextBox)(frm, "txtYoteiTuki").Text = "202612"
            ' T11 is the EIG_TNT_CD of customer T11, whose code is the SEQSK_CD of the R13 row.
            Ui.Find(Of TextBox)(frm, "txtTanCd").Text = "T11"
            Ui.Find(Of RadioButton)(frm, "radJisseki").Checked = True
            ' Backslashes in the temp directory name become slashes before combining, so the whole
            ' path uses one separator style.
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm.Replace("\", "/"), "担当者別回収実績表.xlsx")
            ' File.Delete does nothing when the file is missing; deleting first means the workbook
            ' read below must come from this run.
            IO.File.Delete(path)
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdList").ActiveSheet
            ' One staff member with one collection row produces exactly one list row.
            Assert.That(sh.RowCount, [Is].EqualTo(1))
            Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
                Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets(1)
                Assert.That(ws.Cells(3, 1).Text, [Is].EqualTo("T11"))
                ' This finds any cell whose text is YOT and reads row 3 of that column; 5000 is
                ' the seeded amount. First throws if no such header exists.
                Assert.That(ws.Cells.Where(Function(c) c.Text = "YOT").Select(Function(c) ws.Cells(3, c.Start.Column).Text).First(), [Is].EqualTo("5000"))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub LU19_WrongMonthGetsItsMessage()
        Using ui As New Ui, frm As FRM_LU19_001 = Ui.Shown(Of FRM_LU19_001)("LU19")
            Ui.Find(Of TextBox)(frm, "txtYoteiTuki").Text = "2026"
            Ui.Click(frm, "btnF5")
            ' A four-digit value is not in YYYYMM form, so F5 raises only this message.
            Assert.That(ui.Messages, [Is].EqualTo({"予定月を年月(YYYYMM)で入力して下さい。"}))
        End Using
    End Sub
End Class
