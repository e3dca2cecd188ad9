Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The report path of the shared code: the sales results report LU43 from its form to the saved workbook.</summary>
<TestFixture>
Public Class ReportTests
    ''' <summary>
    ''' Runs once before the tests. It logs in as LU43 and seeds customer T43 and one posted sales
    ''' slip, 4301, dated 20261201. The slip has two lines: slip type 510 with 5000 and slip type
    ''' 512 with -500.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU43")
        For Each sql As String In {
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T43', N'四三商事', N'四三')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, TOKSK_CD, KEIJO_FL) VALUES ('0001', 4301, '20261201', 'T43', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, SUR, ZEIOFF, GEN_ZEIOFF) VALUES ('0001', 4301, 1, '510', 2, 5000, 3000)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, SUR, ZEIOFF, GEN_ZEIOFF) VALUES ('0001', 4301, 2, '512', 0, -500, 0)"}
            ' Each insert must report Com01Err.Ok, or setup fails with the connection's
            ' ErrorMessage, so a missing row shows up here and not as an empty report later.
            Assert.That(gcnnMain.RunSql(sql), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Next
    End Sub

    Private Shared Function Open(ByVal ui As Ui) As FRM_LU43_001
        Dim frm As New FRM_LU43_001
        ' Showing the form and pumping messages lets it finish loading before the December 2026
        ' period and the customer range T43 to T43 are typed in.
        frm.Show()
        Application.DoEvents()
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanFr").Text = "20261201"
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanTo").Text = "20261231"
        Ui.Find(Of Ctl_GcCdBox)(frm, "txtTitleCdFr").Text = "T43"
        Ui.Find(Of Ctl_GcCdBox)(frm, "txtTitleCdTo").Text = "T43"
        Return frm
    End Function

    <Test>
    Public Sub LU43_AggregatesByCustomerAndPrintsTheWorkbook()
        Using ui As New Ui, frm As FRM_LU43_001 = Open(ui)
            Ui.Click(frm, "btnSearch")
            Dim sheet As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(sheet.Cells(0, 0).Text.Trim, [Is].EqualTo("T43"))

            Dim saved As String = IO.Path.Combine(gstrMyTmpDirNm, "売上実績表.xlsx")
            ' Deleting any workbook left from an earlier run makes the assertions below read the
            ' file this F10 writes; File.Delete does nothing when the file is absent.
            IO.File.Delete(saved)
            ui.CloseForms.Add("FRM_COM01_Preview")
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = True
            Ui.Click(frm, "btnF10")
            Using pkg As New ExcelPackage(New IO.FileInfo(saved))
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                ' Row 10 carries the customer and row 11 the amounts: 5000 from the slip type 510
                ' line in column C and -500 from the 512 line in column D.
                Assert.That(ws.Cells("A10").Text, [Is].EqualTo("T43"))
                Assert.That(ws.Cells("B10").Text, [Is].EqualTo("四三商事"))
                Assert.That(CDec(ws.Cells("C11").Value), [Is].EqualTo(5000D))
                Assert.That(CDec(ws.Cells("D11").Value), [Is].EqualTo(-500D))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub LU43_ReversedPeriodGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_LU43_001 = Open(ui)
            ' The end date 20261101 now lies before the start 20261201.
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanTo").Text = "20261101"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("期間1の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub VBReport_MissingTemplateIsTheCodesError()
        Dim rep As New AdvanceSoftware.VBReport7.Xlsx.XlsxReport
        Dim no As AdvanceSoftware.VBReport7.ErrorNo
        ' no keeps its default value unless the Error event fires, so the assertion shows that
        ' FileNotFound was raised through the event once Start and File tried to open the
        ' template.
        AddHandler rep.Error, Sub(s, e) no = e.ErrorNo
        rep.FileName = IO.Path.Combine(gstrXlsDirNm, "FkHb_ListFmtNONE.xlsx")
        rep.Report.Start("x")
        rep.Report.File()
        Assert.That(no, [Is].EqualTo(AdvanceSoftware.VBReport7.ErrorNo.FileNotFound))
    End Sub
End Class
