Imports NUnit.Framework

''' <summary>Purchase orders DL21, pickup slip DL13, opening stock F02 and company creation C01 through their own forms.</summary>
<TestFixture>
Public Class DL21DL13F02C01Tests
    ''' <summary>
    ''' Seeds data for F02 (warehouse T18S, stocked product T18H) and for DL21 (supplier T18K with
    ''' orders 180001 and 180002, each at HTU_STATE 2 and DENHA_FL '0' with one line). It also seeds
    ''' DL13 data: customer T18T with product T18R and one shipment of 3.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("F02")
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM) VALUES ('0001', 'T18S', N'一八倉庫', N'一八')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, TANPIN_FL, SIYO_KBN) VALUES ('0001', 'T18H', N'一八資材', N'一八', 1, 0, 1)",
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM) VALUES ('0001', 'T18K', N'一八工業', N'一八')",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, HTU_STATE, DENHA_FL, DEN_YMD, SIRSK_CD, SIRSK_NM1) VALUES ('0001', 1801, '180001', 2, '0', '20261201', 'T18K', N'一八工業')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, NOUHIN_PRIN_FL) VALUES ('0001', 'T18R', N'一八足場', N'一八', 1)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, HIKITORI_PRN_FL) VALUES ('0001', 'T18T', 'T18T', N'一八商事', N'一八', 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'T18', N'一八', 101)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, TOKSK_CD, GENBA_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SYUKKA_SUR, HAIT_YMD) VALUES ('0001', 1801, 'T18T', '', 'T18R', N'一八足場', 'T18', 3, '20261201')",
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, DENKU_CD, HIN_CD, HIN_NM1) VALUES ('0001', 1801, 1, '180001', '110', 'T18H', N'一八資材')",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, HTU_STATE, DENHA_FL, DEN_YMD, SIRSK_CD, SIRSK_NM1) VALUES ('0001', 1802, '180002', 2, '0', '20261201', 'T18K', N'一八工業')",
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, DENKU_CD, HIN_CD, HIN_NM1) VALUES ('0001', 1802, 1, '180002', '110', 'T18H', N'一八資材')")
    End Sub

    ''' <summary>
    ''' Fills the warehouse and product, clears chkJogaiZero, runs F5 and returns the grid so the
    ''' caller can reach its bound DataTable.
    ''' </summary>
    Private Shared Function F02Search(ByVal frm As Form, ByVal hinCd As String) As DataGridView
        Ui.Find(Of TextBox)(frm, "txtSoukoCd").Text = "T18S"
        Ui.Find(Of TextBox)(frm, "txtHinCd").Text = hinCd
        Ui.Find(Of CheckBox)(frm, "chkJogaiZero").Checked = False
        Ui.Click(frm, "btnF5")
        Return Ui.Find(Of DataGridView)(frm, "dgvZaiko")
    End Function

    <Test>
    Public Sub F02_RegistersOpeningStock()
        TestServer.Login("F02")
        Using ui As New Ui, frm As New FRM_F02_001
            frm.Show()
            ' The grid is bound to a DataTable, so an edit made in that table is what F10 saves.
            Dim dt As DataTable = CType(F02Search(frm, "T18H").DataSource, DataTable)
            Assert.That(dt.Rows.Count, [Is].EqualTo(1))
            ' Enters an opening quantity of 7 straight into the bound row.
            dt.Rows(0)("SUR") = 7
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
            ' F10 must have written 7 to R31_SOUKO_HIN for T18S and T18H.
            Assert.That(CDec(Val("SELECT SUR FROM R31_SOUKO_HIN WHERE SOUKO_CD = 'T18S' AND HIN_CD = 'T18H'")), [Is].EqualTo(7D))
            dt = CType(Ui.Find(Of DataGridView)(frm, "dgvZaiko").DataSource, DataTable)
            ' The grid still shows 7 after saving.
            Assert.That(CDec(dt.Rows(0)("SUR")), [Is].EqualTo(7D))
        End Using
    End Sub

    <Test>
    Public Sub F02_UnknownProductGetsNoDataMessage()
        TestServer.Login("F02")
        Using ui As New Ui, frm As New FRM_F02_001
            frm.Show()
            ' T18X is not seeded, so the search finds nothing.
            F02Search(frm, "T18X")
            Assert.That(ui.Messages, Has.Member("該当データがありません。"))
        End Using
    End Sub

    <Test>
    Public Sub C01_CreatesCompanyCopyingTemplateMasters()
        TestServer.Login("C01")
        ' Seeds a warehouse under company 9999; the new company T18C must end up with the same
        ' warehouse name.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM) VALUES ('9999', '01', N'本社倉庫', N'本社')")
        Using ui As New Ui, frm As New FRM_C01_001
            frm.Show()
            Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = "T18C"
            Ui.Find(Of TextBox)(frm, "txtKaisyaNm").Text = "一八建設"
            ' The closing month 3 is stored in KESSAN_MD as 0399, and numTanka 2 is stored as
            ' TANKA_SYOSU_DISP 2.
            Ui.Find(Of TextBox)(frm, "txtKessanMd").Text = "3"
            Ui.Find(Of NumericUpDown)(frm, "numTanka").Value = 2
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Member("会社データを作成しました。"))
        End Using
        ' These reads run after the form has been disposed.
        Assert.That(Val("SELECT KAISYA_NM FROM M02_KAISYA WHERE KAISYA_CD = 'T18C'"), [Is].EqualTo("一八建設"))
        Assert.That(Val("SELECT SOUKO_NM FROM M50_SOUKO WHERE KAISYA_CD = 'T18C'"), [Is].EqualTo("本社倉庫"))
        Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = 'T18C' AND UNYO_KEY = 'KESSAN_MD'"), [Is].EqualTo("0399"))
        Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = 'T18C' AND UNYO_KEY = 'TANKA_SYOSU_DISP'"), [Is].EqualTo("2"))
    End Sub

    <Test>
    Public Sub C01_EmptyCodeGetsMessage()
        TestServer.Login("C01")
        Using ui As New Ui, frm As New FRM_C01_001
            frm.Show()
            ' F10 with both code and name left empty.
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Member("会社コードと会社名を入力してください。"))
        End Using
    End Sub

    ''' <summary>
    ''' Logs in as DL21, shows the form and sets both ends of the order-number range to one number,
    ''' so only that order is listed. The default is 180001.
    ''' </summary>
    Private Shared Function DL21Open(Optional ByVal htuNo As String = "180001") As FRM_DL21_001
        TestServer.Login("DL21")
        Dim frm As New FRM_DL21_001
        frm.Show()
        Application.DoEvents()
        Ui.Find(Of Ctl_GcColorText)(frm, "txtHtuNoFr").Text = htuNo
        Ui.Find(Of Ctl_GcColorText)(frm, "txtHtuNoTo").Text = htuNo
        Return frm
    End Function

    <Test>
    Public Sub DL21_SearchListsUnissuedOrders()
        Using ui As New Ui, frm As FRM_DL21_001 = DL21Open()
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' One row: order 180001, still unissued.
            Assert.That(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdBody").ActiveSheet.RowCount, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub DL21_SettingsDialogSetsTheSortChoice()
        ' dlg is never shown; its controls are found and used anyway.
        Using ui As New Ui, frm As FRM_DL21_001 = DL21Open(), dlg As New FRM_DL21_002
            Ui.Find(Of CheckBox)(dlg, "chkSortSirskCd").Checked = True
            Ui.Click(dlg, "btnOk")
            Assert.That(dlg.DialogResult, [Is].EqualTo(DialogResult.OK))
        End Using
        ' A new dialog reads back the sort choice, so the setting outlives the first instance.
        Using dlg As New FRM_DL21_002
            Assert.That(Ui.Find(Of CheckBox)(dlg, "chkSortSirskCd").Checked, [Is].True)
        End Using
    End Sub
    ''' <summary>
    ''' Logs in as DL13, enters the customer code and pickup date, then presses btnReadKasi.
    ''' </summary>
    Private Shared Function DL13Read(ByVal ui As Ui, ByVal tokskCd As String) As FRM_DL13_001
        TestServer.Login("DL13")
        Dim frm As New FRM_DL13_001
        frm.Show()
        Application.DoEvents()
        Ui.Find(Of Control)(frm, "txtTokskCd").Text = tokskCd
        Ui.Find(Of Control)(frm, "txtHiktoriYmd").Text = "20261210"
        Ui.Click(frm, "btnReadKasi")
        Return frm
    End Function

    <Test>
    Public Sub DL13_ReadKasiListsRentedItems()
        Using ui As New Ui, frm As FRM_DL13_001 = DL13Read(ui, "T18T")
            Assert.That(ui.Messages, [Is].Empty)
            Dim sheet As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
            ' One row: the single shipment of T18R to T18T.
            Assert.That(sheet.RowCount, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub DL13_EmptyCustomerGetsMessage()
        ' An empty customer code must be refused.
        Using ui As New Ui, frm As FRM_DL13_001 = DL13Read(ui, "")
            Assert.That(ui.Messages, Has.Member("得意先を指定してください"))
        End Using
    End Sub
    <Test>
    Public Sub DL21_IssueWritesTheOrderWorkbook()
        ' Uses order 180002, so issuing it (which sets DENHA_FL) leaves 180001 unissued for the
        ' other DL21 tests.
        Using ui As New Ui, frm As FRM_DL21_001 = DL21Open("180002")
            Ui.Click(frm, "btnSearch")
            Dim spd As FarPoint.Win.Spread.FpSpread = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdBody")
            ' Selects the first cell of the only listed row.
            spd.ActiveSheet.AddSelection(0, 0, 1, 1)
            Dim saved As String = IO.Path.Combine(gstrMyTmpDirNm, "注文書.xlsx")
            ' Removes any earlier output, so the Exists check shows this run wrote the file.
            ' File.Delete does nothing if the file is missing.
            IO.File.Delete(saved)
            ui.CloseForms.Add("FRM_COM01_Preview")
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = True
            Ui.Click(frm, "btnF10")
            Assert.That(IO.File.Exists(saved), [Is].True, String.Join("/", ui.Messages))
            Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(saved))
                Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets("注文書")
                ' Looks for the order number in A1:K60 of the 注文書 sheet.
                Assert.That(ws.Cells("A1:K60").Any(Function(c) c.Text.Contains("180002")), [Is].True)
            End Using
        End Using
        ' After issuing, order 1802's DENHA_FL is '1'.
        Assert.That(Val("SELECT DENHA_FL FROM D21_HTU_HD WHERE HDATA_NO = 1802"), [Is].EqualTo("1"))
    End Sub

    <Test>
    Public Sub DL21_IssueWithoutSelectionGetsMessage()
        Using ui As New Ui, frm As FRM_DL21_001 = DL21Open()
            ' F10 right after opening, with nothing searched or selected.
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Some.StartsWith("出力対象データが選択されていません"))
        End Using
    End Sub
End Class
