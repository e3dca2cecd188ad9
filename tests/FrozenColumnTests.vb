Imports FarPoint.Win.Spread
Imports NUnit.Framework

''' <summary>Frozen grid columns stay at the left while the rest scroll: DR55's product code and name, LU04's slip and customer.</summary>
<TestFixture>
Public Class FrozenColumnTests
    ''' <summary>Clicks the grid at the point and returns the column and text of the cell it made active.</summary>
    Private Shared Function ClickAt(ByVal spd As FpSpread, ByVal x As Integer, ByVal y As Integer) As String
        MR32LU01LU19LU53Tests.Raise(spd, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Return spd.ActiveSheet.ActiveColumnIndex & ":" & spd.ActiveSheet.ActiveCell.Text
    End Function

    <Test>
    Public Sub DR55_ProductColumnsStayInViewWhenTheGridScrolls()
        Sql("INSERT INTO D55_SEIBI_HD (KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, MNT_YMD) VALUES ('0001', 3401, '3401', '20261205', '2026-12-05 09:00:00')",
            "INSERT INTO D56_SEIBI_BD (KAISYA_CD, SEIBI_DATA_NO, SEIBI_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 3401, 1, 'H34', N'三四足場', 2)")
        Using ui As New Ui, frm As MaintenanceHistoryForm = Ui.Shown(Of MaintenanceHistoryForm)("DR55")
            ChangeHistoryTests.DenNo(frm, "3401", "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.That(ui.Messages, [Is].Empty)
            Dim spd As FpSpread = Ui.Find(Of FpSpread)(frm, "spd1")
            ' The line's second row, just right of the 36-wide row header and of the two frozen columns (128 and 153 wide).
            Dim y As Integer = spd.GetCellRectangle(0, 0, 1, 0).Y + 2, last As Integer = Enumerable.Range(0, spd.ActiveSheet.ColumnCount).Last(Function(c) spd.ActiveSheet.Columns(c).Visible)
            Assert.That(ClickAt(spd, 38, y), [Is].EqualTo("0:三四足場"))
            Assert.That(ClickAt(spd, 319, y), [Is].EqualTo("2:2"))
            spd.SetViewportLeftColumn(0, 0, last)
            Assert.That(ClickAt(spd, 38, y), [Is].EqualTo("0:三四足場"))
            Assert.That(ClickAt(spd, 319, y), Does.StartWith(last & ":"))
        End Using
    End Sub

    <Test>
    Public Sub LU04_ASearchScrollsTheGridBackToItsFirstColumns()
        Sql("INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, GENBA_CD, HENK_YMD, KENSYU_YMD) VALUES ('0001', 3402, 3402, 'U34', 'G34', '20261110', '20261110')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 3402, 1, 'H34', N'三四足場', 5)")
        Using ui As New Ui, frm As FRM_LU04_001 = Ui.Shown(Of FRM_LU04_001)("LU04")
            SalesReportTests.Dates(frm, "txtHenkYmdFr", "txtHenkYmdTo", #11/1/2026#, #11/30/2026#)
            Ui.Press(frm, "btnSearch")
            Dim spd As FpSpread = Ui.Find(Of FpSpread)(frm, "spdMain"), fc As Integer = spd.ActiveSheet.FrozenColumnCount
            spd.SetViewportLeftColumn(0, 0, spd.ActiveSheet.ColumnCount - 1)
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(spd.GetCellRectangle(0, 0, 1, fc).X, [Is].EqualTo(spd.GetCellRectangle(0, 0, 1, fc - 1).Right))
        End Using
    End Sub
End Class
