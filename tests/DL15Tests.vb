Imports NUnit.Framework

''' <summary>The inspection report DL15 through its own form.</summary>
<TestFixture>
Public Class DL15Tests
    ''' <summary>
    ''' Logs in as DL15, shows a new FRM_DL15_001, enters customer T10 from Data, picks rdoHakkoAll
    ''' and searches, so each test starts from the listed slips. Callers create their Ui first in
    ''' the same Using, so it exists before the form appears.
    ''' </summary>
    Private Shared Function DL15(ByVal ui As Ui) As FRM_DL15_001
        TestServer.Login("DL15")
        Dim frm As New FRM_DL15_001
        frm.Show()
        ' Runs queued window messages so the form's load work finishes before its controls are
        ' filled.
        Application.DoEvents()
        Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T10"
        Ui.Find(Of RadioButton)(frm, "rdoHakkoAll").Checked = True
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    ''' <summary>The print module MDL_DL15_001 (Friend in FkHb_DL15Print).</summary>
    Private Shared Function Mdl() As Type
        ' Loads every assembly referenced by the form's assembly and keeps the one named
        ' FkHb_DL15Print, then takes MiteRio.MDL_DL15_001 from it. First throws if no referenced
        ' assembly has that name.
        Return GetType(FRM_DL15_001).Assembly.GetReferencedAssemblies().Select(Function(a) Reflection.Assembly.Load(a)).First(Function(a) a.GetName.Name = "FkHb_DL15Print").GetType("MiteRio.MDL_DL15_001")
    End Function

    ''' <summary>
    ''' Seeds customer T10, product H10 and two inspection headers, 1001 and 1002, for T10. Each
    ''' header has one body line (quantities 5 and 7), and every test in the fixture searches this
    ''' data.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, KENSYU_PRN_FL) VALUES ('0001', 'T10', N'一〇建設', 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, NOUHIN_PRIN_FL) VALUES ('0001', 'H10', N'単管', 1)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, KENSYU_YMD, LEASE_END_YMD, TOKSK_CD, TOKSK_NM1, GENBA_CD) VALUES ('0001', 1001, 1001, '20261201', '20261130', 'T10', N'一〇建設', 'G10'), ('0001', 1002, 1002, '20261202', '20261130', 'T10', N'一〇建設', 'G10')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 1001, 1, 'H10', N'単管', 5), ('0001', 1002, 1, 'H10', N'単管', 7)")
    End Sub

    <Test>
    Public Sub DL15_SearchListsTheCustomersSlips()
        Using ui As New Ui, frm As FRM_DL15_001 = DL15(ui)
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spdBody")
            ' One row per seeded header, 1001 and 1002.
            Assert.That(sh.RowCount, [Is].EqualTo(2))
            ' The count label shows the row count with its unit.
            Assert.That(Ui.Find(Of Label)(frm, "lblDataCnt").Text, [Is].EqualTo("2 件"))
        End Using
    End Sub

    <Test>
    Public Sub DL15_IssueWritesTheSelectedSlipsWorkbook()
        Using ui As New Ui, frm As FRM_DL15_001 = DL15(ui)
            Ui.Find(Of CheckBox)(frm, "m_chkInsatuSei").Checked = True
            Ui.Find(Of CheckBox)(frm, "m_chkInsatuHikae").Checked = False
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = True
            ui.CloseForms.Add("FRM_COM01_Preview")
            ' Every listed slip is chosen before F10, so both 1001 and 1002 are read.
            Ui.Click(frm, "btnAllChoose")
            Ui.Click(frm, "btnF10")
            ' The slips F10 read are printed again through the module's own PrintData.
            Dim m As Type = Mdl()
            ' PrintData is invoked directly, so the shared fields it reads are set first:
            ' m_frmSyori gets a progress form owned by frm, and m_nowDocNm gets the document name
            ' that GetDocument uses below.
            m.GetField("m_frmSyori").SetValue(Nothing, New FRM_COM09_001(frm, False, {"出力中"}))
            m.GetField("m_nowDocNm").SetValue(Nothing, "検収報告書（正）")
            ' A one-element array, so PrintData's message argument can be read back after Invoke
            ' and shown when the result is not 0.
            Dim args() As Object = {""}
            Assert.That(m.GetMethod("PrintData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, args), [Is].EqualTo(0), CStr(args(0)))
            Dim rep As Object = m.GetProperty("m_XlsxReport1").GetValue(Nothing)
            Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "printed10.xlsx")
            ' Saves the named document through a viewer control, so EPPlus can read the file
            ' below.
            Call New AdvanceSoftware.VBReport7.ViewerControl With {.Document = rep.GetDocument("検収報告書（正）")}.SaveAs(path, AdvanceSoftware.VBReport7.xlsVersion.V2003)
            Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
                ' Joins the text of each cell of each worksheet's used range with "|". The
                ' assertion can then find the customer name, the product name and both slip
                ' numbers anywhere in the workbook.
                Dim txt As String = String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
                Assert.That(txt, Does.Contain("一〇建設").And.Contains("単管").And.Contains("1001").And.Contains("1002"), String.Join(";", ui.Messages))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub DL15_IssueWithoutSelectionOrOutputIsRefused()
        Using ui As New Ui, frm As FRM_DL15_001 = DL15(ui)
            Ui.Click(frm, "btnAllChoose")
            ' Choosing all and then cancelling all leaves nothing chosen, so this first F10 meets
            ' the no-selection check.
            Ui.Click(frm, "btnAllCancel")
            Ui.Click(frm, "btnF10")
            Ui.Click(frm, "btnAllChoose")
            Ui.Find(Of CheckBox)(frm, "m_chkInsatuSei").Checked = False
            Ui.Find(Of CheckBox)(frm, "m_chkInsatuHikae").Checked = False
            ' This second F10 has rows chosen but both output checks off, so it meets the output
            ' check instead.
            Ui.Click(frm, "btnF10")
            ' Exactly these two messages, in order, one for each F10.
            Assert.That(ui.Messages, [Is].EqualTo({"出力対象データが選択されていません　一覧から出力したいデータを選択してください", "出力チェックのいずれかをONにしてください"}))
        End Using
    End Sub

    <Test>
    Public Sub DL15_SearchWithoutMatchSaysSo()
        Using ui As New Ui, frm As FRM_DL15_001 = DL15(ui)
            ' T10X matches no seeded customer, so the second search finds nothing.
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T10X"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].EqualTo({"集計結果は０件でした。"}))
        End Using
    End Sub

    <Test>
    Public Sub DL15_SettingsChoicesAreKept()
        Using ui As New Ui, frm As FRM_DL15_001 = DL15(ui), dlg As New FRM_DL15_002
            dlg.Show()
            Ui.Find(Of RadioButton)(dlg, "radSurDecInjiZero").Checked = True
            Ui.Find(Of CheckBox)(dlg, "chkSortTokskCd").Checked = True
            ' Gives the printer combo a PDF entry of its own to select before OK.
            Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboPrinter").AddList("PDF", "PDF")
            Ui.Find(Of Ctl_GcColorCombo)(dlg, "cboPrinter").SelectedIndex = 0
            Ui.Click(dlg, "btnOk")
            Dim m As Type = Mdl()
            ' Reads the shared m_Joken after OK. Members are reached late-bound through Object.
            Dim j As Object = m.GetField("m_Joken").GetValue(Nothing)
            ' Per this assertion, choosing radSurDecInjiZero stores 1 in SurInjiDecZero.
            Assert.That(CInt(j.SurInjiDecZero), [Is].EqualTo(1))
            Assert.That(j.SortTokskCd, [Is].True)
        End Using
    End Sub
End Class
