Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>The estimate print DL01 and the delivery note DL10 through their own forms.</summary>
<TestFixture>
Public Class DL01DL10Tests
    Private Shared Function Value(ByVal query As String) As Object
        Dim ds As New DataSet
        ' The query must return Ok; the connection's error message is the failure text. Only the
        ' first column of the first row is returned, as an Object. An empty result throws when row
        ' 0 is read.
        Assert.That(gcnnMain.ExecuteAdapter(query, ds), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Return ds.Tables(0).Rows(0)(0)
    End Function

    ''' <summary>Renders the listed rows through the print module's own PrintData; returns the document's cells.</summary>
    Private Shared Function Rendered(ByVal frm As Form, ByVal modName As String, ByVal doc As String, ByVal template As String, ParamArray ByVal reads() As String) As String
        ' The two-argument If takes the type from the form's assembly when it is found there, and
        ' otherwise from FK01's assembly. The lambda f looks up a static field of any visibility.
        Dim t As Type = If(frm.GetType.Assembly.GetType("MiteRio." & modName), GetType(FK01).Assembly.GetType("MiteRio." & modName))
        Dim f = Function(n As String) t.GetField(n, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        ' The listed rows in m_dtDenpyo are copied into m_dtPrintOn, so what gets printed is
        ' exactly what the search listed. The document name, the Excel template and the processing
        ' form are then set on the module.
        f("m_dtPrintOn").SetValue(Nothing, f("m_dtDenpyo").GetValue(Nothing))
        f("m_nowDocNm").SetValue(Nothing, doc)
        f("m_ExcelTemplateNm").SetValue(Nothing, template)
        f("m_frmSyori").SetValue(Nothing, New FRM_COM09_001(frm, True, {doc}))
        ' One shared one-element array is passed to every call. Reflection copies a ByRef argument
        ' back into args(0), so a method's message there becomes the failure text. Each read
        ' method runs, then PrintData, and each must return 0.
        Dim args() As Object = {""}
        For Each m As String In reads.Concat({"PrintData"})
            Assert.That(t.GetMethod(m, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Nothing, args), [Is].EqualTo(0), CStr(args(0)))
        Next
        ' The same temp file is overwritten on each call. The report object is late-bound, its
        ' document is fetched by name, and it is saved through the VBReport viewer control.
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "printed08.xlsx")
        Dim rep As Object = t.GetProperty("m_XlsxReport1", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Nothing)
        Call New AdvanceSoftware.VBReport7.ViewerControl With {.Document = rep.GetDocument(doc)}.SaveAs(path, AdvanceSoftware.VBReport7.xlsVersion.V2003)
        Using pkg As New ExcelPackage(New IO.FileInfo(path))
            ' EPPlus reads the used range of every worksheet, and all cell texts are joined with
            ' "|". Callers therefore search with Contains, and EndWith("|3") checks that the last
            ' cell's text is 3.
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("DL01")
        ' Seeds customer T08 and item T08H. Quote 80801 has one line of 2 at 150, making 300.
        ' Order 80802 has one line of 3 and a shipment dated 20261210. The number columns hold the
        ' values padded with spaces, while the forms are given the plain numbers. JIGYOU_CD is
        ' taken from gstrInpJigyou.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, NHN_PRN_FL) VALUES ('0001', 'T08', 'T08', N'〇八商事', N'〇八', 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, NOUHIN_PRIN_FL) VALUES ('0001', 'T08H', N'〇八足場', 1)",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL, MIT_STATE) VALUES ('0001', 80801, '    80801', '20261201', 'T08', N'〇八商事', N'〇八現場', '" & gstrInpJigyou & "', 0, 1)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MIT_NO, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, LOSS_FL) VALUES ('0001', 80801, '    80801', 1, 'T08H', N'〇八足場', 2, 150, 300, 0)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL) VALUES ('0001', 80802, '    80802', 'T08', N'〇八商事', N'〇八現場', '" & gstrInpJigyou & "', 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, SUR, TANKA) VALUES ('0001', 80802, 1, 1, 0, 'T08H', N'〇八足場', 3, 100)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HAIT_YMD) VALUES ('0001', 80802, 80802, 1, '    80802', 'T08', 'T08H', '20261210')")
    End Sub

    Private Shared Function DL01(ByVal mitNo As String) As FRM_DL01_001
        ' From and To get the same number, so the search is narrowed to that one slip.
        Dim frm As FRM_DL01_001 = Ui.Shown(Of FRM_DL01_001)("DL01")
        Ui.Find(Of Control)(frm, "txtMitNoFr").Text = mitNo
        Ui.Find(Of Control)(frm, "txtMitNoTo").Text = mitNo
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub DL01_SearchListsTheQuoteAndF10PrintsIt()
        Using ui As New Ui, frm As FRM_DL01_001 = DL01("80801")
            Assert.That(Ui.Sheet(frm, "spdBody").RowCount, [Is].EqualTo(1))
            Assert.That(Ui.Sheet(frm, "spdBody").Cells(0, 1).Value, [Is].EqualTo("〇八商事"))
            ' GetData_Meisai runs before PrintData. The rendered cells must hold the item name,
            ' the quote number and the amount 300.
            Assert.That(Rendered(frm, "MDL_DL01_001", "見積書", "FkHb_ListFmtDL01_見積書.xlsx", "GetData_Meisai"), Does.Contain("〇八足場").And.Contains("80801").And.Contains("300"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub DL01_F10PrintsAndMarksTheQuoteIssued()
        Using ui As New Ui, frm As FRM_DL01_001 = DL01("80801")
            ' Row 0 is selected and preview is switched off before F10. DENHA_FL then has to read
            ' 1. The UPDATE after the block puts it back to 0, so the quote is unissued again for
            ' the other tests.
            Ui.Sheet(frm, "spdBody").AddSelection(0, 0, 1, 1)
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = False
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Value("SELECT DENHA_FL FROM D01_MIT_HD WHERE MDATA_NO = 80801"), [Is].EqualTo(1))
        End Using
        Sql("UPDATE D01_MIT_HD SET DENHA_FL = 0 WHERE MDATA_NO = 80801")
    End Sub

    <Test>
    Public Sub DL01_F10WithoutSelectionGivesTheCodesMessage()
        ' Quote 80899 is not seeded, so the list has nothing that could be selected.
        Using ui As New Ui, frm As FRM_DL01_001 = DL01("80899")
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Some.Contains("出力対象データが選択されていません"))
        End Using
    End Sub

    Private Shared Function DL10() As DeliveryNoteForm
        ' The number range is fixed to the seeded order 80802.
        Dim frm As DeliveryNoteForm = Ui.Shown(Of DeliveryNoteForm)("DL10")
        Ui.Find(Of Control)(frm, "txtJyuNoFr").Text = "80802"
        Ui.Find(Of Control)(frm, "txtJyuNoTo").Text = "80802"
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub DL10_SearchListsTheShipmentAndF10PrintsTheDeliveryNote()
        Using ui As New Ui, frm As DeliveryNoteForm = DL10()
            Assert.That(Ui.Sheet(frm, "spdBody").RowCount, [Is].EqualTo(1), String.Join(" ", ui.Messages))
            ' No read methods are passed, so PrintData is the only module method that runs before
            ' rendering.
            Assert.That(Rendered(frm, "DeliveryDocumentPrinter", "納品書", "FkHb_ListFmtDL10_納品書.xlsx"), Does.Contain("〇八足場").And.Contains("80802"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    ''' <summary>Picks the quantity decimals radio in the settings dialog, presses OK and renders the note.</summary>
    Private Shared Function WithSetting(ByVal frm As Form, ByVal radio As String) As String
        ' Each of the five printer combos gets a PDF entry added and selected as its last item
        ' before the radio is picked and OK is pressed. The dialog is disposed before the note is
        ' rendered.
        Using dlg As New DeliveryNoteSettingsForm
            dlg.Show()
            For Each cbo In {"Nouhin", "NouhinHikae", "Syukka", "Juryo", "Chumon"}.Select(Function(n) Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboPrinter_" & n))
                cbo.AddList("PDF", "PDF") : cbo.SelectedIndex = cbo.Items.Count - 1
            Next
            Ui.Find(Of RadioButton)(dlg, radio).Checked = True
            Ui.Click(dlg, "btnOk")
        End Using
        Return Rendered(frm, "DeliveryDocumentPrinter", "納品書", "FkHb_ListFmtDL10_納品書.xlsx")
    End Function

    <Test>
    Public Sub DL10_SettingsQuantityDecimalsChangeTheNote()
        Using ui As New Ui, frm As DeliveryNoteForm = DL10()
            ' The quantity display is set to 2 decimals. With the zero-printing radio, the seeded
            ' quantity 3 prints as 3.00. With the other radio, no 3.00 appears and the last cell
            ' reads 3.
            gKetaSUR_SYOSU_DISP = 2
            Assert.That(WithSetting(frm, "radSurDecInjiZero"), Does.Contain("3.00"))
            Assert.That(WithSetting(frm, "radSurDecInjiNasi"), Does.Not.Contain("3.00").And.EndWith("|3"))
        End Using
    End Sub

    <Test>
    Public Sub DL10_ReversedDeliveryDatesGiveTheCodesMessage()
        Using ui As New Ui, frm As DeliveryNoteForm = Ui.Shown(Of DeliveryNoteForm)("DL10")
            ' The From date is later than the To date, which must give the range message.
            Ui.Find(Of Control)(frm, "txtHaitYmdFr").Text = "2026/12/31"
            Ui.Find(Of Control)(frm, "txtHaitYmdTo").Text = "2026/12/01"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Some.Contains("配達日の範囲指定が不正です"))
        End Using
    End Sub
End Class
