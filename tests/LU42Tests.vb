Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The totals summary LU42 through its own form: totals per key, cross table, print and Excel.</summary>
<TestFixture>
Public Class LU42Tests
    ''' <summary>
    ''' Runs once before any test in the fixture, so every test reads the same three slips; the
    ''' later searches do not add or change rows.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU42")
        ' Customer T421 has a March slip (quantity 2, amount 3000, cost 2000) and an April slip
        ' (1, 1000, 400); T422 has one March slip (5, 5000, 4000). The expected totals and margin
        ' rates below are all derived from these figures.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T421', N'四二商事', N'四二商事'), ('0001', 'T422', N'四二建設', N'四二建設')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM) VALUES ('0001', 'D42', N'売上')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, KEIJO_FL) VALUES ('0001', 4201, 4201, '20310305', 'T421', 1), ('0001', 4202, 4202, '20310410', 'T421', 1), ('0001', 4203, 4203, '20310320', 'T422', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, DENKU_CD, SUR, KIN, ZEIOFF, GENKA) VALUES ('0001', 4201, 1, 1, 'H42', 'D42', 2, 3000, 3000, 2000), ('0001', 4202, 1, 1, 'H42', 'D42', 1, 1000, 1000, 400), ('0001', 4203, 1, 1, 'H42', 'D42', 5, 5000, 5000, 4000)")
    End Sub

    ''' <summary>Aggregates March–April 2031 by customer (and by month for the cross table) into quantity, amount and margin rate.</summary>
    Private Shared Function Searched(ByVal cross As Boolean, Optional ByVal fr As String = "20310301", Optional ByVal key1 As Integer = 1) As FRM_LU42_001
        ' Logs in again because each search builds a new form, and the form reads the logged-in
        ' program when it is created.
        TestServer.Login("LU42")
        Dim frm As New FRM_LU42_001
        frm.Show()
        Application.DoEvents()
        Ui.Find(Of Control)(frm, "txtDenYmdFr").Text = fr
        Ui.Find(Of Control)(frm, "txtDenYmdTo").Text = "20310430"
        Ui.Find(Of Ctl_GcColorCombo)(frm, "cboSyukei1").SelectedIndex = key1
        ' Index 0 leaves the second key empty for the plain totals; index 7 is the second key
        ' whose columns the cross test expects to come out as months.
        Ui.Find(Of Ctl_GcColorCombo)(frm, "cboSyukei2").SelectedIndex = If(cross, 7, 0)
        Ui.Find(Of RadioButton)(frm, If(cross, "radCross", "radGokei")).Checked = True
        ' Ticks output items 0, 1 and 4, which give the three value columns the assertions read:
        ' quantity, amount and margin rate.
        For Each i As Integer In {0, 1, 4}
            Ui.Find(Of CheckedListBox)(frm, "clbOutput").SetItemChecked(i, True)
        Next
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    Private Shared Function Cells(ByVal frm As Form) As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
        Dim s As New Text.StringBuilder
        ' Starts at -1 so the column header row comes first, which lets the cross test find
        ' headings such as "2031/03 金額".
        For r As Integer = -1 To sh.RowCount - 1
            For c As Integer = 0 To sh.ColumnCount - 1
                s.Append(If(r < 0, sh.ColumnHeader.Cells(0, c).Text, sh.Cells(r, c).Text)).Append("|")
            Next
            s.AppendLine()
        Next
        Return s.ToString
    End Function

    Private Shared Function Read(ByVal path As String) As String
        Using pkg As New ExcelPackage(New IO.FileInfo(path))
            ' Joins the text of every cell in each sheet's used range into one string, so the
            ' assertions can only check that a value appears, not where it is.
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    <Test>
    Public Sub AggregateShowsTheTotalsPerCustomer()
        Using ui As New Ui, frm As FRM_LU42_001 = Searched(False)
            Assert.That(ui.Messages, [Is].Empty)
            Dim s As String = Cells(frm)
            ' Worked margin: T421 sells 4000 against a cost of 2400, so the margin is 1600 and the
            ' rate is 40.0; T422 gives 1000 / 5000 = 20.0; the grand total gives 2600 / 9000 =
            ' 28.9.
            Assert.That(s, Does.Contain("T421|四二商事|3.0000|4000|40.0|"))
            Assert.That(s, Does.Contain("T422|四二建設|5.0000|5000|20.0|"))
            Assert.That(s, Does.Contain("|総合計|8.0000|9000|28.9|"))
        End Using
    End Sub

    <Test>
    Public Sub CrossTableSpreadsTheMonths()
        Using ui As New Ui, frm As FRM_LU42_001 = Searched(True)
            Assert.That(ui.Messages, [Is].Empty)
            Dim s As String = Cells(frm)
            Assert.That(s, Does.Contain("2031/03 金額").And.Contains("2031/04 金額").And.Contains("合計 金額"))
            ' For T421, March gives 3000 against a cost of 2000, a rate of 33.3; April gives 1000
            ' against 400, a rate of 60.0. The March column total is 8000 against a cost of 6000,
            ' a rate of 25.0.
            Assert.That(s, Does.Contain("T421|四二商事|2.0000|3000|33.3|1.0000|1000|60.0|3.0000|4000|40.0|"))
            Assert.That(s, Does.Contain("|合計|7.0000|8000|25.0|1.0000|1000|60.0|8.0000|9000|28.9|"))
        End Using
    End Sub

    <Test>
    Public Sub PrintAndExcelWriteTheTotals()
        Using ui As New Ui, frm As FRM_LU42_001 = Searched(False)
            ' Registers the print preview so it is closed automatically and does not block the
            ' test.
            ui.CloseForms.Add("FRM_COM01_Preview")
            Ui.Click(frm, "btnF10")
            ' The only message after printing is the report title.
            Assert.That(ui.Messages, [Is].EqualTo({"合計集計表"}))
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "合計集計表.xlsx")
            ' Deletes any earlier workbook first, so the read below can only see the file that
            ' this F11 press writes.
            IO.File.Delete(path)
            Ui.Click(frm, "btnF11")
            Assert.That(Read(path), Does.Contain("合計集計表(合計表)").And.Contains("四二商事").And.Contains("総合計").And.Contains("9000"))
        End Using
    End Sub

    <Test>
    Public Sub WrongConditionsGetTheMessages()
        ' A start of 20310501 comes after the fixed end of 20310430, so the date range is
        ' rejected.
        Using ui As New Ui, frm As FRM_LU42_001 = Searched(False, "20310501")
            Assert.That(ui.Messages, Has.Member("伝票日付の範囲指定が不正です"))
        End Using
        ' Index 0 leaves the first summary key empty.
        Using ui As New Ui, frm As FRM_LU42_001 = Searched(False, key1:=0)
            Assert.That(ui.Messages, Has.Member("集計項目1を指定してください"))
        End Using
    End Sub
End Class
