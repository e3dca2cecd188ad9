Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The sales detail report LU01 through its own form, settings dialog and export dialog.</summary>
<TestFixture>
Public Class LU01Tests
    ''' <summary>
    ''' Runs once before the tests: two slips for T83 inside the default period, 8301 with 2 at 1500
    ''' = 3000 and GENKAKE_FL 1, and 8302 with 1 at 700 = 700 and GENKAKE_FL 2; neither has an order
    ''' number.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU01")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T83', N'八三商事', N'八三')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM) VALUES ('0001', 'D83', N'レンタル')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENKAKE_FL) VALUES ('0001', 8301, 8301, '20261205', '20261299', 'T83', 'T83', 1), ('0001', 8302, 8302, '20261206', '20261299', 'T83', 'T83', 2)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 8301, 1, 1, 'D83', 'H83', N'八三足場', 0, 2, 1500, 3000, 3000), ('0001', 8302, 1, 1, 'D83', 'H83', N'八三足場', 0, 1, 700, 700, 700)")
    End Sub

    ''' <summary>Opens the form and aggregates with the default condition over the given period.</summary>
    Private Shared Function Searched(Optional ByVal fr As String = "20261201", Optional ByVal too As String = "20261231", Optional ByVal exeDir As String = Nothing) As SalesDetailForm
        ' Logs in on every call, so each test's form starts under LU01.
        TestServer.Login("LU01")
        ' gstrExeDirNm is global and only overwritten when a directory is passed, so the value
        ' stays set for tests that run later.
        If exeDir IsNot Nothing Then gstrExeDirNm = exeDir
        Dim frm As New SalesDetailForm
        frm.Show()
        ' Lets queued load and show messages run before the period fields are filled.
        Application.DoEvents()
        Ui.Find(Of Control)(frm, "txtDenYmdFr").Text = fr
        Ui.Find(Of Control)(frm, "txtDenYmdTo").Text = too
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    ''' <summary>
    ''' Joins every cell text row by row into one pipe-separated string, so assertions can look for
    ''' slip numbers anywhere on the sheet.
    ''' </summary>
    Private Shared Function Cells(ByVal frm As Form) As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
        Return String.Join("|", From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text)
    End Function

    Private Shared Function Read(ByVal path As String) As String
        Using pkg As New ExcelPackage(New IO.FileInfo(path))
            ' Same flattening for each worksheet's used range of a written workbook.
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    ''' <summary>Runs act while a timer drives the modal dialog named typeName once it shows.</summary>
    Private Shared Sub WithDialog(ByVal typeName As String, ByVal drive As Action(Of Form), ByVal act As Action)
        ' A Windows Forms timer, so its 50 ms ticks run on the UI thread inside the modal loop
        ' that act starts.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = typeName AndAlso x.Visible)
                                   ' Stopped before driving so the dialog is handled once; if it
                                   ' never shows, the timer keeps polling until disposed.
                                   If f IsNot Nothing Then t.Stop() : drive(f)
                               End Sub
            t.Start()
            act()
        End Using
    End Sub

    <Test>
    Public Sub AggregateListsTheSales()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Cells(frm), Does.Contain("8301").And.Contains("8302").And.Contains("八三足場"))
        End Using
    End Sub

    ''' <summary>Picks a condition in the condition list that opens in place of the combo's drop-down.</summary>
    Private Shared Sub Pick(ByVal frm As Form, ByVal nm As String)
        ' The combo's private DropDownOpening handler is invoked through reflection with no
        ' sender; it opens the condition list dialog, where the named entry is selected and
        ' confirmed.
        WithDialog("FRM_FK12_002", Sub(d)
                                       Ui.Find(Of ListBox)(d, "lstJoken").SelectedItem = nm
                                       Ui.Click(d, "btnOK")
                                   End Sub, Sub() frm.GetType.GetMethod("cboJoken_DropDownOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Nothing, New GrapeCity.Win.Editors.DropDownOpeningEventArgs}))
        ' Searching again applies the picked condition to the sheet.
        Ui.Click(frm, "btnSearch")
    End Sub

    <Test>
    Public Sub SettingsChangeTheResultAndAreSavedUnderTheirName()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            ' A new condition name is set to cash transactions only, saved with overwrite and
            ' confirmed.
            Using dlg As New FRM_LU01_002("八三の現金")
                dlg.Show()
                Ui.Find(Of RadioButton)(dlg, "radTorihikiCash").Checked = True
                Ui.Click(dlg, "btnHozonUwagaki")
                Ui.Click(dlg, "btnOk")
            End Using
            Ui.Click(frm, "btnSearch")
            ' Only 8302 remains, so the cash setting keeps the slip with GENKAKE_FL 2 and drops
            ' 8301 with GENKAKE_FL 1.
            Assert.That(Cells(frm), Does.Contain("8302").And.Not.Contains("8301"))
            Pick(frm, "得意先別売上明細表")
            ' The standard condition brings 8301 back, and picking the saved name filters it out
            ' again, showing the setting was stored under that name.
            Assert.That(Cells(frm), Does.Contain("8302").And.Contains("8301"))
            Pick(frm, "八三の現金")
            Assert.That(Cells(frm), Does.Contain("8302").And.Not.Contains("8301"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub SavedConditionKeepsTheSalesGoodsOption()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            Using dlg As New FRM_LU01_002("八三のレンタル")
                dlg.Show()
                ' The sales-goods box is cleared and saved without OK, and the dialog is disposed
                ' at once.
                Ui.Find(Of CheckBox)(dlg, "chkHanbai").Checked = False
                Ui.Click(dlg, "btnHozonUwagaki")
            End Using
            ' Switching away and back makes the form load the saved condition again.
            Pick(frm, "得意先別売上明細表")
            Pick(frm, "八三のレンタル")
            Using dlg As New FRM_LU01_002("八三のレンタル")
                ' A fresh dialog for the same name, never shown, must read back rental ticked and
                ' sales goods cleared.
                Assert.That(Ui.Find(Of CheckBox)(dlg, "chkRental").Checked And Not Ui.Find(Of CheckBox)(dlg, "chkHanbai").Checked, String.Join(" / ", ui.Messages))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub BlankOrderNoGetsOneSubtotal()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            Pick(frm, "売上合計表")
            Using dlg As New FRM_LU01_002("売上合計表")
                dlg.Show()
                ' chkGokeiOn2 is ticked for the 売上合計表 condition before the keys are set to
                ' customer, order number and slip number.
                Ui.Find(Of CheckBox)(dlg, "chkGokeiOn2").Checked = True
                Ui.Click(dlg, "btnOk")
            End Using
            FK04_GetComboSelectIndex(Ui.Find(Of Ctl_GcColorCombo)(frm, "cboKey1"), "得意先")
            FK04_GetComboSelectIndex(Ui.Find(Of Ctl_GcColorCombo)(frm, "cboKey2"), "受注No")
            FK04_GetComboSelectIndex(Ui.Find(Of Ctl_GcColorCombo)(frm, "cboKey3"), "伝票No")
            Ui.Click(frm, "btnSearch")
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
            ' One subtotal for the blank order number and one for the customer.
            Assert.That(Enumerable.Range(0, sh.RowCount).Count(Function(r) CStr(sh.Cells(r, 0).Value) = "1"), [Is].EqualTo(2), Cells(frm) & String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub ExcelWritesTheRows()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "得意先別売上明細表.xlsx")
            ' Deleted first so only a file written by this F11 can pass.
            IO.File.Delete(path)
            Ui.Click(frm, "btnF11")
            Assert.That(Read(path), Does.Contain("8301").And.Contains("八三足場"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub PrintsFromItsTemplate()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            ' The preview window is registered for closing, and the preview box is ticked so F10
            ' goes through the preview.
            ui.CloseForms.Add("FRM_COM01_Preview")
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = True
            Ui.Click(frm, "btnF10")
            ' The report is a non-public property read through reflection; its 売上明細表 document is
            ' saved to a file so EPPlus can read it.
            Dim rep = CType(frm.GetType.GetProperty("XlsxReport1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), AdvanceSoftware.VBReport7.Xlsx.XlsxReport)
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "printed83.xlsx")
            Call New AdvanceSoftware.VBReport7.ViewerControl With {.Document = rep.GetDocument("売上明細表")}.SaveAs(path, AdvanceSoftware.VBReport7.xlsVersion.V2003)
            Assert.That(Read(path), Does.Contain("8301").And.Contains("八三足場"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub PrintedTextHasNoLineBreak()
        ' A slip whose product name holds a CR LF, dated in the month before the fixture slips, so
        ' the period passed to Searched keeps them out.
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENKAKE_FL) VALUES ('0001', 8311, 8311, '20261105', '20261199', 'T83', 'T83', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 8311, 1, 1, 'D83', 'H83', N'八三" & vbCrLf & "改行足場', 0, 1, 500, 500, 500)")
        Using ui As New Ui, frm As SalesDetailForm = Searched("20261101", "20261130")
            ' The line break must come out as a single space inside one pipe-bounded cell.
            Assert.That(ui.Printed(frm, "売上明細表"), Does.Contain("|八三 改行足場|"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub ExportWritesTheChosenColumns()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            ' The timer drives the export column dialog, ticking 伝票No and 数量 in that order and
            ' confirming, while the F9 click waits.
            WithDialog("FRM_FK12_001", Sub(d)
                                           Dim lst = Ui.Find(Of CheckedListBox)(d, "lstCol")
                                           lst.SetItemChecked(lst.Items.IndexOf("伝票No"), True)
                                           lst.SetItemChecked(lst.Items.IndexOf("数量"), True)
                                           Ui.Click(d, "btnOK")
                                       End Sub, Sub() Ui.Click(frm, "btnF9"))
            ' The export is a Shift_JIS, tab-separated text file: a header of the chosen columns,
            ' then one line per slip, 8301 with 2 and 8302 with 1.
            Dim lines As String() = IO.File.ReadAllLines(IO.Path.Combine(gstrMyTmpDirNm, "wk_売上明細表ExpData.txt"), Text.Encoding.GetEncoding("shift_jis"))
            Assert.That(lines(0), [Is].EqualTo("伝票No" & vbTab & "数量"))
            Assert.That(lines, Has.Member("8301" & vbTab & "2").And.Member("8302" & vbTab & "1"))
        End Using
    End Sub

    <Test>
    Public Sub ExportTakesTheSiteFromTheScreen()
        Using ui As New Ui, frm As SalesDetailForm = Searched()
            ' No seeded slip has this site name, so the zero-row message shows the export reads
            ' the site field from the screen.
            Ui.Find(Of Control)(frm, "txtGenbaNm").Text = "八三にない現場"
            WithDialog("FRM_FK12_001", Sub(d)
                                           Dim lst = Ui.Find(Of CheckedListBox)(d, "lstCol")
                                           lst.SetItemChecked(lst.Items.IndexOf("伝票No"), True)
                                           Ui.Click(d, "btnOK")
                                       End Sub, Sub() Ui.Click(frm, "btnF9"))
            Assert.That(ui.Messages, Has.Member("出力データは０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub DoubleClickStartsTheSalesEntryWithTheSlip()
        ' FkHb_D11.exe here is a shell script that writes its command-line arguments to the args
        ' file; chmod makes it executable, which needs a Unix-like host.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lu01exe")
        IO.Directory.CreateDirectory(dir)
        Dim exe As String = IO.Path.Combine(dir, "FkHb_D11.exe"), args As String = IO.Path.Combine(dir, "args")
        IO.File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$@"" > " & args & vbLf)
        Process.Start("chmod", "+x " & exe).WaitForExit()
        ' Removed first so the wait below cannot be satisfied by an earlier run's file.
        IO.File.Delete(args)
        Using ui As New Ui, frm As SalesDetailForm = Searched(exeDir:=dir)
            Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain")
            ' The 8301 row is found by its trimmed column 0 text rather than by a fixed index.
            Dim row As Integer = Enumerable.Range(0, spd.ActiveSheet.RowCount).First(Function(r) spd.ActiveSheet.Cells(r, 0).Text.Trim = "8301")
            frm.GetType.GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {spd, New FarPoint.Win.Spread.CellClickEventArgs(row, 0, 0, 0, MouseButtons.Left, False)})
            ' The script runs in another process, so the test polls up to 50 times at 100 ms,
            ' about 5 seconds; if the file never appears, ReadAllText throws.
            For i As Integer = 1 To 50
                If IO.File.Exists(args) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The arguments must include 0001 0001 and the slip number 8301.
            Assert.That(IO.File.ReadAllText(args), Does.Contain("0001 0001").And.Contains("8301"), String.Join(" / ", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub WrongPeriodGetsTheMessage()
        ' A from date after the to date must be rejected with the range message.
        Using ui As New Ui, frm As SalesDetailForm = Searched("20261231", "20261201")
            Assert.That(ui.Messages, Has.Member("売上日の範囲指定が不正です"))
        End Using
    End Sub
End Class
