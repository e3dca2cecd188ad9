Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The product schedule LG01 and the sales update-history inquiry DR11 through their own forms.</summary>
<TestFixture>
Public Class LG01DR11Tests
    ''' <summary>
    ''' Turns a day offset into a yyyyMMdd string counted from the run date, so Ymd(-3) is three
    ''' days ago; the schedule's day columns count from today, so the fixture dates must be offsets
    ''' and not fixed dates.
    ''' </summary>
    Private Shared ReadOnly Ymd As Func(Of Integer, String) = Function(n) Today.AddDays(n).ToString("yyyyMMdd")

    ''' <summary>
    ''' Searches the whole control tree, nested containers included, and returns the first match's
    ''' text; if no control has that name, indexing the empty result throws.
    ''' </summary>
    Private Shared Function Lbl(ByVal frm As Form, ByVal name As String) As String
        Return frm.Controls.Find(name, True)(0).Text
    End Function

    ''' <summary>
    ''' Runs once, so every test sees the same rows: 20 units of H79 received nine days ago, order
    ''' 7901 (3 units, due in two days, back in five, not shipped) and order 7902 (4 units,
    ''' delivered three days ago and shipped, back in three); slip 1601 has one logged version with
    ''' the first memo plus its current header with the present memo.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LG01")
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN) VALUES ('0001', 'H79', N'七九足場', N'七九足場', 1, 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'R79', N'レンタル', 101)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T79', N'七九商事', N'七九')",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, INOUT_YMD, HIN_CD, SOUKO_CD, SUR) VALUES ('0001', 7901, 1, '010', '" & Ymd(-9) & "', 'H79', 'S79', 20)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, HAIT_YMD) VALUES ('0001', 7901, '7901', 'T79', '" & Ymd(2) & "'), ('0001', 7902, '7902', 'T79', '" & Ymd(-3) & "')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, DENKU_CD, HIN_SYU_CD, SOUKO_CD, SUR, HENK_YMD, SYUKKA_FL) VALUES ('0001', 7901, 1, 'H79', '410', 'R79', 'S79', 3, '" & Ymd(5) & "', 0), " &
            "('0001', 7902, 1, 'H79', '410', 'R79', 'S79', 4, '" & Ymd(3) & "', 1)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HAIT_YMD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SYUKKA_SUR) VALUES ('0001', 7902, 7902, 1, '7902', 'T79', '" & Ymd(-3) & "', 'H79', 'R79', 'S79', 4)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, MEMO, MNT_YMD) VALUES ('0001', 1601, 1601, '20261210', 'T79', N'一六建設', N'今のメモ', '2026-12-10 09:00:00')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 1601, 1, 1, 'H79', N'七九足場', 5)",
            "INSERT INTO DR11_URI_HD_LOG (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, MEMO, LOG_FL, MNT_YMD) VALUES ('0001', 1601, 1601, '20261201', 'T79', N'一六建設', N'最初のメモ', 1, '2026-12-01 09:00:00')",
            "INSERT INTO DR12_URI_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, MNT_YMD) VALUES ('0001', 1601, 1, 1, 'H79', N'七九足場', 2, '2026-12-01 09:00:00')")
    End Sub

    ''' <summary>Searches H79: the order and the shipment rows, then the seven totals, the available line last.</summary>
    Private Shared Function Searched(ByVal frm As ProductSchedule) As FarPoint.Win.Spread.SheetView
        Ui.Find(Of Ctl_GcCdBox)(frm, "txtHinCd").Text = "H79"
        Ui.Click(frm, "btnSearch")
        Return Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
    End Function

    <Test>
    Public Sub LG01_SearchShowsTheOrderLinesPerDayAndTheTotals()
        Using ui As New Ui, frm As ProductSchedule = Ui.Shown(Of ProductSchedule)("LG01")
            Dim sh = Searched(frm)
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(sh.RowCount, [Is].EqualTo(9))
            ' The shipped 7902, delivered three days ago, is expected above the outstanding 7901,
            ' which is due in two days.
            Assert.That({sh.Cells(0, 1).Text, sh.Cells(0, 8).Text, sh.Cells(1, 1).Text, sh.Cells(1, 8).Text}, [Is].EqualTo({"7902", "出荷済", "7901", "受注残"}))
            ' Column 10 + n holds day n counted from today, so 7901's 3 units sit under day 2, its
            ' delivery date Ymd(2).
            Assert.That(CDec(sh.Cells(1, 10 + 2).Value), [Is].EqualTo(3D))
            Dim day As Func(Of Integer, Integer, Decimal) = Function(r, n) CDec(sh.Cells(r, 10 + n).Value)
            ' Row 3 is the quantity out on rent: 4 from 7902 at day 0, 4 + 3 = 7 once 7901 goes
            ' out on day 2, 7 - 4 = 3 after 7902 returns on day 3, and 0 after 7901 returns on day
            ' 5; row 2 holds the 3 going out and row 5 the 4 coming back.
            Assert.That({day(2, 2), day(3, 0), day(3, 2), day(3, 3), day(3, 5), day(5, 3)}, [Is].EqualTo({3D, 4D, 7D, 3D, 0D, 4D}))
            ' The available line starts at the 20 received, drops to 17 when 3 go out on day 2,
            ' rises to 21 with the 4 back on day 3 and to 24 with the 3 back on day 5.
            Assert.That({day(8, 0), day(8, 2), day(8, 3), day(8, 5)}, [Is].EqualTo({20D, 17D, 21D, 24D}))
        End Using
    End Sub

    <Test>
    Public Sub LG01_ExcelWritesTheLinesAndTotals()
        Using ui As New Ui, frm As ProductSchedule = Ui.Shown(Of ProductSchedule)("LG01")
            Searched(frm)
            ' Deleted first so the assertions can only pass on a file written by this export.
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "商品予定表.xlsx")
            IO.File.Delete(path)
            ' The export shows a modal save dialog that would block the click; a Windows Forms
            ' timer ticks on the UI thread inside that dialog's message loop and presses its Save
            ' button, matched by English or Japanese caption.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType.Name = "DialogForm").ToList()
                                           f.Controls.OfType(Of Button)().First(Function(x) x.Text.Contains("Save") OrElse x.Text.Contains("保存")).PerformClick()
                                       Next
                                   End Sub
                t.Start()
                Ui.Click(frm, "btnF11")
            End Using
            Using pkg As New ExcelPackage(New IO.FileInfo(path))
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                ' Sheet row r lands on Excel row 10 + r and sheet column c on Excel column c + 1:
                ' B10 is row 0's order number, I11 row 1's status, and N18 the available line (row
                ' 8) at day 3 (column 13), the 21 seen on screen.
                Assert.That({ws.Cells("B10").Text, ws.Cells("I11").Text, ws.Cells("D18").Text, ws.Cells("N18").Text}, [Is].EqualTo({"7902", "受注残", "予定在庫", "21"}))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub LG01_ExcelWritesTheOrderedQuantityOfALateShipment()
        ' 7903 was due two days ago and is unshipped, which makes it late; it is added only here
        ' because the other tests expect exactly nine rows.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, HAIT_YMD) VALUES ('0001', 7903, '7903', 'T79', '" & Ymd(-2) & "')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, DENKU_CD, HIN_SYU_CD, SOUKO_CD, SUR, HENK_YMD, SYUKKA_FL) VALUES ('0001', 7903, 1, 'H79', '410', 'R79', 'S79', 5, '" & Ymd(4) & "', 0)")
        Try
            Using ui As New Ui, frm As ProductSchedule = Ui.Shown(Of ProductSchedule)("LG01")
                Searched(frm)
                Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "商品予定表.xlsx")
                IO.File.Delete(path)
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick, Sub()
                                           For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType.Name = "DialogForm").ToList()
                                               f.Controls.OfType(Of Button)().First(Function(x) x.Text.Contains("Save") OrElse x.Text.Contains("保存")).PerformClick()
                                           Next
                                       End Sub
                    t.Start()
                    Ui.Click(frm, "btnF11")
                End Using
                Using pkg As New ExcelPackage(New IO.FileInfo(path))
                    Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                    ' Adding 7903 shifts the order lines, so Excel rows 10 to 12 are searched for
                    ' the late status instead of using a fixed row.
                    Dim r As Integer = Enumerable.Range(10, 3).First(Function(i) ws.Cells("I" & i).Text = "出荷遅")
                    Assert.That({ws.Cells("B" & r).Text, ws.Cells("J" & r).Text}, [Is].EqualTo({"7903", "5"}))
                End Using
            End Using
        Finally
            ' Runs even when an assertion fails, so 7903 never reaches the other LG01 tests.
            Sql("DELETE FROM D06_JYU_HD WHERE JDATA_NO = 7903", "DELETE FROM D07_JYU_BD WHERE JDATA_NO = 7903")
        End Try
    End Sub

    <Test>
    Public Sub LG01_DoubleClickOnAnOrderStartsOrderEntry()
        Using ui As New Ui, frm As ProductSchedule = Ui.Shown(Of ProductSchedule)("LG01")
            Searched(frm)
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D06'") ' order entry windows other tests left registered
            ' The private handler is invoked through reflection with a left-button click on row 1,
            ' column 1, the 7901 order line.
            frm.GetType.GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
                {Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain"), New FarPoint.Win.Spread.CellClickEventArgs(1, 1, 0, 0, MouseButtons.Left, False)})
            ' The expected text is the file-not-found message of a process start, so the check is
            ' that the handler went as far as launching order entry.
            Assert.That(String.Join(";", ui.Messages), Does.Contain("Cannot find the specified file"))
        End Using
    End Sub

    <Test>
    Public Sub DR11_SlipNoShowsItsHistoryAndMoves()
        Using ui As New Ui, frm As FRM_DR11_001 = Ui.Shown(Of FRM_DR11_001)("DR11")
            Dim txt As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo")
            txt.Text = "1601"
            txt.Modified = True
            ' Modified is set as typing would set it, then the Enter handler is invoked directly.
            frm.GetType.GetMethod("txtDenNo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
            Assert.That(ui.Messages, [Is].Empty)
            ' Two history entries, the logged version and the current header, with the position on
            ' the newest one.
            Assert.That({Lbl(frm, "lblTokskNm1"), Lbl(frm, "lblRirekiCnt"), Lbl(frm, "lblRirekiPos")}, [Is].EqualTo({"一六建設", "2", "2"}))
            Dim sh = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
            Assert.That(sh.Cells(0, 1).Text, [Is].EqualTo("H79"))
            ' Each entry is button:position:memo; the split takes the button, and the text after
            ' the first colon is the expected position and memo, walking 1, 2, 1, 2 between the
            ' first and current versions.
            For Each b In {"btnMoveFirst:1:最初のメモ", "btnMoveNext:2:今のメモ", "btnMovePrevious:1:最初のメモ", "btnMoveLast:2:今のメモ"}
                Ui.Click(frm, b.Split(":"c)(0))
                Assert.That(Lbl(frm, "lblRirekiPos") & ":" & MDL_Memo.g_sMemo, [Is].EqualTo(b.Substring(b.IndexOf(":"c) + 1)))
            Next
            ' The memo window is registered for closing so the button's click does not leave it
            ' open and block the test.
            ui.CloseForms.Add("MemoForm")
            Ui.Click(frm, "btnMemo")
            Ui.Click(frm, "btnF6")
            Assert.That(frm.Controls.Find("grpHd", True)(0).Visible, [Is].False)
        End Using
    End Sub
End Class
