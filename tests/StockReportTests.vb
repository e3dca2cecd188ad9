Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The stock and schedule reports LG03, LZ04, LG08, LZ12, LG07, LZ13, LZ31 through their own forms.</summary>
<TestFixture>
Public Class StockReportTests
    ''' <summary>
    ''' Flattens a sheet row by row, appending "|" after every cell; for example, a 2×2 sheet a,b /
    ''' c,d gives "a|b|c|d|". Tests search patterns such as "|6|" to match a whole cell, which
    ''' cannot match the very first cell because nothing precedes it.
    ''' </summary>
    Private Shared Function Cells(ByVal sh As FarPoint.Win.Spread.SheetView) As String
        Dim s As New Text.StringBuilder
        For r As Integer = 0 To sh.RowCount - 1
            For c As Integer = 0 To sh.ColumnCount - 1
                s.Append(sh.Cells(r, c).Text).Append("|")
            Next
        Next
        Return s.ToString
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        ' Runs once under the LZ13 login and inserts all the shared rows, dated d (today), because
        ' the tests search without typing dates yet expect these rows.
        TestServer.Login("LZ13")
        Dim d As String = Today.ToString("yyyyMMdd")
        ' Warehouse S17 holds 40 of H17, 7 of H18 and row 1703 with 3 of H17. H17 has HIN_KBN1 K1
        ' and H18 has K2, which the settings tests filter on. The other rows feed the reports:
        ' sales slip 1705, inspections 1701 and 1702 (5 of H17 with a maintenance line, and 4 of
        ' H18), single item H19 numbered K1901 on order 1790, and shipment 1701 of 6 to site G17.
        ' The C12_PROGRAM row for D53 is inserted only when none exists.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S17', N'一七倉庫', N'一七倉庫', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, ZAIKO_YOUHI, SIYO_KBN, HIN_KBN1, JIGYOU_CD) VALUES ('0001', 'H17', N'一七足場', N'一七足場', 'ｲﾁﾅﾅ', 1, 1, 'K1', '01')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, ZAIKO_YOUHI, SIYO_KBN, HIN_KBN1, JIGYOU_CD) VALUES ('0001', 'H18', N'一八足場', N'一八足場', 'ｲﾁﾊﾁ', 1, 1, 'K2', '01')",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 1701, 1, '010', '1', '" & d & "', '" & d & "', 'H17', 1, 'S17', 40)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 1702, 1, '010', '1', '" & d & "', '" & d & "', 'H18', 1, 'S17', 7)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 1703, 1, '010', 'D', '" & d & "', '" & d & "', 'H17', 62, 'S17', 3)",
            "INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN, INPMAN) SELECT '0001', 'D53', N'検収入力', 1, 127, '0001' WHERE NOT EXISTS (SELECT 1 FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND PG_ID = 'D53')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, ZAIK_FUGO) VALUES ('0001', 'Z17', N'一七販売', -1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'U17', N'販売', 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 1705, 1705, '" & d & "', 'T17')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_CD, SOUKO_CD, DENKU_CD, HIN_SYU_CD, SUR) VALUES ('0001', 1705, 1, 'H17', 'S17', 'Z17', 'U17', 1)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, SOUKO_CD, KENSYU_YMD) VALUES ('0001', 1701, 1701, 'S17', '" & d & "')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, SUR) VALUES ('0001', 1701, 1, 'H17', 5)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, SOUKO_CD, KENSYU_YMD) VALUES ('0001', 1702, 1702, 'S17', '" & d & "')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, SUR) VALUES ('0001', 1702, 1, 'H18', 4)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN, TANPIN_FL, JIGYOU_CD) VALUES ('0001', 'H19', N'一九発電機', N'一九発電機', 1, 1, 1, '01')",
            "INSERT INTO M57_TANPIN (KAISYA_CD, HIN_CD, KANRI_NO, SOUKO_CD_NOW, SYUTOKU_KIN) VALUES ('0001', 'H19', 'K1901', 'S17', 90000)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, HAIT_YMD) VALUES ('0001', 1790, 1790, 'T17', '" & d & "')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, KIKAKU, DENKU_CD, HIN_SYU_CD, SOUKO_CD) VALUES ('0001', 1790, 1, 'H19', 'K1901', '410', 'R17', 'S17')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T17', N'一七商事', N'一七')",
            "INSERT INTO M33_GENBA (KAISYA_CD, TOKSK_CD, GENBA_CD, GENBA_NM1, GENBA_RM) VALUES ('0001', 'T17', 'G17', N'一七現場', N'一七現場')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'R17', N'レンタル', 101)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, TOKSK_CD, GENBA_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, HAIT_YMD, SYUKKA_SUR) VALUES ('0001', 1701, 1701, 'T17', 'G17', 'H17', N'一七足場', 'R17', '" & d & "', 6)",
            "INSERT INTO D54_KENSYU_BD_SEIBI (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, KENSYU_LINE_NO, HIN_NM, SUR) VALUES ('0001', 1701, 1, 1, N'洗浄', 2)")
    End Sub

    ''' <summary>Presses the key and saves under the file name the code's save dialog offers.</summary>
    Private Shared Function Saved(ByVal frm As Form, ByVal key As String, ByVal file As String) As String
        ' The old file is deleted first, so the read below can succeed only on a file written by
        ' this key press.
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, file)
        IO.File.Delete(path)
        ' This Forms timer ticks on the UI thread while the modal save dialog pumps messages. Each
        ' tick clicks the Save button of every open form whose type is named DialogForm; First
        ' throws if such a form has no button with either text.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType.Name = "DialogForm").ToList()
                                       f.Controls.OfType(Of Button)().First(Function(x) x.Text.Contains("Save") OrElse x.Text.Contains("保存")).PerformClick()
                                   Next
                               End Sub
            t.Start()
            Ui.Press(frm, key)
        End Using
        ' EPPlus opens the workbook and joins, with "|", the text of every cell in each
        ' worksheet's used range (Dimension.Address). Dimension is Nothing for a sheet with no
        ' cells.
        Using pkg As New ExcelPackage(New IO.FileInfo(path))
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    ''' <summary>
    ''' Calls the private spdMain_CellDoubleClick handler with a left-button click at column 0 of
    ''' the given row, then runs DoEvents so that its work completes.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal frm As Form, ByVal row As Integer)
        frm.GetType.GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
            {Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain"), New FarPoint.Win.Spread.CellClickEventArgs(row, 0, 0, 0, MouseButtons.Left, False)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows a settings dialog without making it modal, runs fill to set its fields, and clicks
    ''' btnOk, which must leave DialogResult at OK. Using disposes the dialog afterwards.
    ''' </summary>
    Private Shared Sub Settings(ByVal dlg As Form, ByVal fill As Action)
        Using dlg
            dlg.Show()
            Dim cbo = dlg.Controls.Find("cboPrinter", True).OfType(Of Ctl_GcColorCombo).FirstOrDefault()
            ' When a cboPrinter combo exists but has no entries, a "PDF" entry is added and
            ' selected before fill runs.
            If cbo IsNot Nothing AndAlso cbo.Items.Count = 0 Then cbo.AddList("PDF", "PDF") : cbo.SelectedIndex = 0
            fill()
            Ui.Click(dlg, "btnOk")
            Assert.That(dlg.DialogResult, [Is].EqualTo(DialogResult.OK))
        End Using
    End Sub

    ''' <summary>
    ''' Returns the index of the first row where any cell exactly equals text. Enumerable.First
    ''' throws InvalidOperationException when no row does.
    ''' </summary>
    Private Shared Function Row(ByVal sh As FarPoint.Win.Spread.SheetView, ByVal text As String) As Integer
        Return Enumerable.Range(0, sh.RowCount).First(Function(r) Enumerable.Range(0, sh.ColumnCount).Any(Function(c) sh.Cells(r, c).Text = text))
    End Function

    ''' <summary>Runs the action and waits until the program it starts has registered itself as running.</summary>
    Private Shared Function Started(ByVal act As Action, ByVal pgId As String) As Boolean
        ' Process IDs are recorded before the action, so that only processes started after it are
        ' killed.
        Dim before As Integer() = Process.GetProcesses().Select(Function(p) p.Id).ToArray()
        act()
        Dim ds As New DataSet
        ' Polls C14_ACTIVE_PG up to 40 times at 500 ms intervals, about 20 seconds at most. The UI
        ' thread sleeps while it waits.
        For i As Integer = 1 To 40
            ds = New DataSet
            gcnnMain.ExecuteAdapter("SELECT PG_ID FROM C14_ACTIVE_PG WHERE PG_ID = '" & pgId & "'", ds)
            If ds.Tables(0).Rows.Count > 0 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        ' Every new process whose name starts with "mono" is killed, whether or not the
        ' registration was seen.
        For Each p As Process In Process.GetProcesses().Where(Function(x) Not before.Contains(x.Id) AndAlso x.ProcessName.StartsWith("mono"))
            If Not p.HasExited Then p.Kill()
        Next
        Return ds.Tables(0).Rows.Count > 0
    End Function

    <Test>
    Public Sub LZ13_SettingsGroupNarrowsTheRows()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            ' K2 belongs only to H18, so the list must show H18 and not H17. The second Settings
            ' call clears the group again, because settings outlive the dialog, as the LG03 colour
            ' test shows.
            Settings(New FRM_LZ13_002, Sub() Ui.Find(Of Control)(Application.OpenForms("FRM_LZ13_002"), "txtHinKbn1").Text = "K2")
            Ui.Press(frm, "btnSearch")
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H18").And.Not.Contains("H17"))
            Settings(New FRM_LZ13_002, Sub() Ui.Find(Of Control)(Application.OpenForms("FRM_LZ13_002"), "txtHinKbn1").Text = "")
        End Using
    End Sub

    <Test>
    Public Sub LZ13_WritesExcelOpensTheLedgerAndPrints()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Book(frm, "btnF11", "営業在庫一覧表.xlsx"), Does.Contain("H17").And.Contains("一七足場"))
            ' A leftover LZ12 registration is removed first, so Started waits for the one this
            ' double-click creates.
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'LZ12'")
            Assert.That(Started(Sub() DoubleClick(frm, Row(Ui.Sheet(frm), "H17")), "LZ12"), [Is].True)
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(ui.Printed(frm, "営業在庫一覧表"), Does.Contain("H17").And.Contains("一七足場"))
        End Using
    End Sub

    <Test>
    Public Sub LZ13_ReversedProductRangeGetsTheMessage()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            ' A From code above the To code must be rejected with the message.
            Ui.Find(Of Control)(frm, "txtHinCdFr").Text = "H18" : Ui.Find(Of Control)(frm, "txtHinCdTo").Text = "H17"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("商品の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub LG08_EmptyCustomerGetsTheMessage()
        Using ui As New Ui, frm As SiteInOutHistoryForm = Ui.Shown(Of SiteInOutHistoryForm)("LG08")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("得意先を指定してください"))
        End Using
    End Sub

    <Test>
    Public Sub LZ31_EmptyWarehouseGetsTheMessage()
        Using ui As New Ui, frm As FRM_LZ31_001 = Ui.Shown(Of FRM_LZ31_001)("LZ31")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = ""
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("倉庫を指定してください"))
        End Using
    End Sub

    <Test>
    Public Sub LG03_SettingsSaveTheColours()
        Using ui As New Ui, frm As FRM_LG03_001 = Ui.Shown(Of FRM_LG03_001)("LG03")
            Dim dlg As New RentalConfirmationForm
            ' The colour is stored as its ToArgb integer text. ARGB 255,1,2,3 is 0xFF010203, which
            ' as a signed Int32 is -16711165.
            Settings(dlg, Sub() Ui.Find(Of Label)(dlg, "lblColorMitumori").BackColor = Color.FromArgb(255, 1, 2, 3))
            Dim ds As New DataSet
            gcnnMain.ExecuteAdapter("SELECT UNYO_VAL FROM C15_UNYO WHERE PG_ID = 'LG03' AND UNYO_KEY = 'ColorMitumori'", ds)
            Assert.That(ds.Tables(0).Rows(0)(0).ToString, [Is].EqualTo(Color.FromArgb(255, 1, 2, 3).ToArgb.ToString))
        End Using
    End Sub

    <Test>
    Public Sub LG07_SettingsExcludeAllZeroAndDoubleClickGetsTheCodesMessage()
        Using ui As New Ui, frm As ProductScheduleForm = Ui.Shown(Of ProductScheduleForm)("LG07")
            Ui.Find(Of Control)(frm, "txtHinCd").Text = "H17"
            Ui.Press(frm, "btnSearch")
            Dim sh = Ui.Sheet(frm, "spdItiran")
            ' The double-click on the H17 row at column 1 must end with the joined messages
            ' containing the quoted file error text.
            frm.GetType.GetMethod("spdMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
                {Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdItiran"), New FarPoint.Win.Spread.CellClickEventArgs(Row(sh, "H17"), 1, 0, 0, MouseButtons.Left, False)})
            Assert.That(String.Join(";", ui.Messages), Does.Contain("Cannot find the specified file"))
            ' With chkJogai_All0 cleared, the H19 search lists H19. With the box set, the same
            ' search finds no rows and gives the zero-result message.
            Ui.Find(Of Control)(frm, "txtHinCd").Text = "H19"
            Dim dlg As New ScheduleDetailForm
            Settings(dlg, Sub() Ui.Find(Of CheckBox)(dlg, "chkJogai_All0").Checked = False)
            Ui.Press(frm, "btnSearch")
            Assert.That(Cells(Ui.Sheet(frm, "spdItiran")), Does.Contain("H19"))
            dlg = New ScheduleDetailForm
            Settings(dlg, Sub() Ui.Find(Of CheckBox)(dlg, "chkJogai_All0").Checked = True)
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LG03_SearchesAndDoubleClickGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_LG03_001 = Ui.Shown(Of FRM_LG03_001)("LG03")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H19").And.Contains("K1901"))
            Assert.That(Saved(frm, "btnF10", "貸出機材確認表.xlsx"), Does.Contain("K1901"))
            ' ShowDenpyoData is called with 0, 0, 0 and must fill spdDenpyo with order 1790 from
            ' the setup.
            frm.GetType.GetMethod("ShowDenpyoData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {0, 0, 0})
            Assert.That(Cells(Ui.Sheet(frm, "spdDenpyo")), Does.Contain("1790"))
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D06'") ' order entry windows other tests left registered
            frm.GetType.GetMethod("spdDenpyo_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
                {Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdDenpyo"), New FarPoint.Win.Spread.CellClickEventArgs(0, 0, 0, 0, MouseButtons.Left, False)})
            Application.DoEvents()
            Assert.That(String.Join(";", ui.Messages), Does.Contain("Cannot find the specified file"))
        End Using
    End Sub

    <Test>
    Public Sub LG03_SearchWithNoRowsDisablesF10()
        Using ui As New Ui, frm As FRM_LG03_001 = Ui.Shown(Of FRM_LG03_001)("LG03")
            Ui.Press(frm, "btnSearch")
            ' F10 must first be enabled after a search that returns rows, so that its being
            ' disabled below comes from the empty result.
            Assert.That(Ui.Find(Of Button)(frm, "btnF10").Enabled, [Is].True, String.Join(";", ui.Messages))
            Ui.Find(Of Control)(frm, "txtHinBnrCd1").Text = "ZZ"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
            Assert.That(Ui.Find(Of Button)(frm, "btnF10").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub LZ04_Searches()
        Using ui As New Ui, frm As MaintenanceLedgerForm = Ui.Shown(Of MaintenanceLedgerForm)("LZ04")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S17"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
            ' Inspection 1701 must be listed with quantity 5 and its maintenance line from the
            ' setup.
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("1701|").And.Contains("|5|").And.Contains("|洗浄|"))
            Assert.That(ui.Book(frm, "btnF11", "整備台帳.xlsx"), Does.Contain("洗浄"))
            Assert.That(ui.Printed(frm, "整備台帳"), Does.Contain("洗浄"))
            ' Messages are cleared, so the failure text of Started shows only what the
            ' double-click produced.
            ui.Messages.Clear()
            Assert.That(Started(Sub() DoubleClick(frm, Row(Ui.Sheet(frm), "1701")), "D53"), [Is].True, String.Join(";", ui.Messages))
            ' D53's registration is removed afterwards, so a later Started on D53 does not find
            ' this one.
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D53'")
        End Using
    End Sub

    <Test>
    Public Sub LZ04_SettingsGroupNarrowsTheRows()
        Using ui As New Ui, frm As MaintenanceLedgerForm = Ui.Shown(Of MaintenanceLedgerForm)("LZ04")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S17"
            Dim dlg As New FRM_LZ04_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "K2")
            Ui.Press(frm, "btnSearch")
            ' Group K2 keeps inspection 1702 of H18 and drops 1701 of H17 together with its
            ' maintenance line.
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("1702").And.Not.Contains("洗浄"))
            dlg = New FRM_LZ04_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "")
        End Using
    End Sub

    <Test>
    Public Sub LZ12_SettingsGroupNarrowsTheRows()
        Using ui As New Ui, frm As FRM_LZ12_001 = Ui.Shown(Of FRM_LZ12_001)("LZ12")
            Dim dlg As New FRM_LZ12_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "K2")
            Ui.Press(frm, "btnSearch")
            Assert.That(Cells(Ui.Sheet(frm)), Does.Not.Contain("一七足場"))
            dlg = New FRM_LZ12_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "")
        End Using
    End Sub

    <Test>
    Public Sub LZ31_SettingsGroupNarrowsTheRows()
        Using ui As New Ui, frm As FRM_LZ31_001 = Ui.Shown(Of FRM_LZ31_001)("LZ31")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S17"
            Dim dlg As New FRM_LZ31_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "K2")
            Ui.Press(frm, "btnSearch")
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H18").And.Not.Contains("H17"))
            dlg = New FRM_LZ31_002
            Settings(dlg, Sub() Ui.Find(Of Control)(dlg, "txtHinKbn1").Text = "")
        End Using
    End Sub

    <Test>
    Public Sub LG08_Searches()
        Using ui As New Ui, frm As SiteInOutHistoryForm = Ui.Shown(Of SiteInOutHistoryForm)("LG08")
            Ui.Find(Of Control)(frm, "txtCd").Text = "T17"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
            ' "|6|" is the shipped quantity of shipment 1701 to T17.
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H17").And.Contains("一七足場").And.Contains("|6|"))
            Assert.That(ui.Book(frm, "btnF11", "現場別入出庫履歴.xlsx"), Does.Contain("一七足場"))
            Assert.That(ui.Printed(frm, "現場別入出庫履歴"), Does.Contain("H17").And.Contains("一七足場"))
        End Using
    End Sub

    <Test>
    Public Sub LZ12_Searches()
        Using ui As New Ui, frm As FRM_LZ12_001 = Ui.Shown(Of FRM_LZ12_001)("LZ12")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
            ' The setup's row 1703 carries 3 of H17, and the ledger must show two adjacent cells
            ' of 3.
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("|開始入|").And.Contains("|3|3|").And.Contains("一七足場"))
            Assert.That(ui.Book(frm, "btnF11", "商品台帳.xlsx"), Does.Contain("開始入").And.Contains("一七足場"))
            Assert.That(ui.Printed(frm, "商品台帳"), Does.Contain("開始入").And.Contains("一七足場"))
            ui.Messages.Clear()
            ' Double-clicking sales slip 1705 from the setup must start D11.
            Assert.That(Started(Sub() DoubleClick(frm, Row(Ui.Sheet(frm), "1705")), "D11"), [Is].True, String.Join(";", ui.Messages))
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D11'")
        End Using
    End Sub

    <Test>
    Public Sub LZ12_LossLowersTheBalanceOnScreenAndInTheTotal()
        Dim d As String = Today.ToString("yyyyMMdd")
        ' Warehouse S1M holds 20 of H1M. Inspection 1741 records MESSON_SUR 3 with SUR 0.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S1M', N'滅失倉庫', N'滅失倉庫', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN) VALUES ('0001', 'H1M', N'滅失足場', N'滅失足場', 1, 1)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 1741, 1, '010', 'D', '" & d & "', '" & d & "', 'H1M', 62, 'S1M', 20)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, SOUKO_CD, KENSYU_YMD) VALUES ('0001', 1741, 1741, 'S1M', '" & d & "')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, SUR, MESSON_SUR) VALUES ('0001', 1741, 1, 'H1M', 0, 3)")
        Try
            Using ui As New Ui, frm As FRM_LZ12_001 = Ui.Shown(Of FRM_LZ12_001)("LZ12")
                Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S1M"
                Ui.Find(Of Control)(frm, "txtHinCd").Text = "H1M"
                Ui.Press(frm, "btnSearch")
                Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
                ' The balance must be 20 − 3 = 17 on screen and in print. 23, the figure if the
                ' loss were added, must not appear.
                Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("|17|").And.Not.Contains("|23|"))
                Assert.That(ui.Printed(frm, "商品台帳"), Does.Contain("|17|").And.Not.Contains("|23|"))
            End Using
        Finally
            ' Finally deletes every row inserted here, bodies before headers, so the other LZ12
            ' tests see only the fixture data.
            Sql("DELETE FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 1741", "DELETE FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = 1741",
                "DELETE FROM R31_SOUKO_HIN WHERE HIN_CD = 'H1M'", "DELETE FROM M52_HIN WHERE HIN_CD = 'H1M'", "DELETE FROM M50_SOUKO WHERE SOUKO_CD = 'S1M'")
        End Try
    End Sub

    <Test>
    Public Sub LG07_Searches()
        Using ui As New Ui, frm As ProductScheduleForm = Ui.Shown(Of ProductScheduleForm)("LG07")
            Ui.Find(Of Control)(frm, "txtHinCd").Text = "H17"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm, "spdItiran")))
            Assert.That(Cells(Ui.Sheet(frm, "spdItiran")), Does.Contain("H17"))
            Assert.That(Saved(frm, "btnF11", "商品予定一覧表.xlsx"), Does.Contain("H17").And.Contains("一七足場"))
        End Using
    End Sub

    <Test>
    Public Sub LG07_CountsTheMovementsOfThePeriodsLastDay()
        Dim tomorrow As String = Today.AddDays(1).ToString("yyyyMMdd")
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, HAIT_YMD) VALUES ('0001', 1791, 1791, 'T17', '" & tomorrow & "')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, HIN_CD, DENKU_CD, HIN_SYU_CD, SOUKO_CD, SUR) VALUES ('0001', 1791, 1, 'H17', '410', 'R17', 'S17', 2)")
        Try
            Using ui As New Ui, frm As ProductScheduleForm = Ui.Shown(Of ProductScheduleForm)("LG07")
                Ui.Find(Of Control)(frm, "txtHinCd").Text = "H17"
                ' The period ends tomorrow, so the order for 2 of H17 dated tomorrow must be
                ' counted in column 6 of H17's row.
                Ui.Find(Of Control)(frm, "txtKikanTo").Text = tomorrow
                Ui.Press(frm, "btnSearch")
                Dim sh = Ui.Sheet(frm, "spdItiran")
                Assert.That(ui.Messages, [Is].Empty)
                Assert.That(sh.Cells(Row(sh, "H17"), 6).Text, [Is].EqualTo("2"), Cells(sh))
            End Using
        Finally
            Sql("DELETE FROM D06_JYU_HD WHERE JDATA_NO = 1791", "DELETE FROM D07_JYU_BD WHERE JDATA_NO = 1791")
        End Try
    End Sub

    <Test>
    Public Sub LZ13_Searches()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H17"))
        End Using
    End Sub

    <Test>
    Public Sub LZ31_CountListKeepsAFractionalDifference()
        ' Movement slip 3101 takes 2.5 of H18 under category 713, and SUR_SYOSU_DISP is set to '1'
        ' for this test only.
        Sql("INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_YMD, SYUSOUKO_CD) VALUES ('0001', 3101, '" & Today.ToString("yyyyMMdd") & "', 'S17')",
            "INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, DENKU_CD, SUR) VALUES ('0001', 3101, 1, 1, 'H18', '713', 2.5)",
            "UPDATE C15_UNYO SET UNYO_VAL = '1' WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'SUR_SYOSU_DISP'")
        Try
            Using ui As New Ui, frm As FRM_LZ31_001 = Ui.Shown(Of FRM_LZ31_001)("LZ31")
                Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S17"
                ' Report index 1 selects the list whose printout is checked below.
                Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTyohyo").SelectedIndex = 1
                Ui.Press(frm, "btnSearch")
                Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H18").And.Contains("|2.5|"), String.Join("|", ui.Messages))
                Assert.That(ui.Printed(frm, "棚卸リスト"), Does.Contain("|2.5|"))
            End Using
        Finally
            ' Finally deletes the slip and sets SUR_SYOSU_DISP back to '0', so the other LZ31
            ' tests run with it at '0'.
            Sql("DELETE FROM D42_NYUSYU_BD WHERE DATA_NO = 3101", "DELETE FROM D41_NYUSYU_HD WHERE DATA_NO = 3101",
                "UPDATE C15_UNYO SET UNYO_VAL = '0' WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'SUR_SYOSU_DISP'")
        End Try
    End Sub

    <Test>
    Public Sub LZ31_Searches()
        Using ui As New Ui, frm As FRM_LZ31_001 = Ui.Shown(Of FRM_LZ31_001)("LZ31")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S17"
            Ui.Press(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty, Cells(Ui.Sheet(frm)))
            Assert.That(Cells(Ui.Sheet(frm)), Does.Contain("H17"))
            ' The expected workbook name follows the report chosen in cboTyohyo: index 0 expects
            ' the first name and any other index expects the second.
            Dim file As String = If(Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTyohyo").SelectedIndex = 0, "棚卸前リスト.xlsx", "棚卸リスト.xlsx")
            Assert.That(ui.Book(frm, "btnF11", file), Does.Contain("H17"))
            Assert.That(ui.Printed(frm, "棚卸リスト"), Does.Contain("H17").And.Contains("一七足場"))
        End Using
    End Sub
End Class
