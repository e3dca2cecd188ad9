Imports NUnit.Framework

''' <summary>The supplier ledger's conditions, the scheduled-amount check list and the vehicle rental print.</summary>
<TestFixture>
Public Class LS31LU62D17Tests
    <Test>
    Public Sub LS31_ListsAnOrdinarySupplierWhenOwnCompanyIsIncluded()
        ' The supplier rows are inserted only when T30S is absent, so a rerun on the same database
        ' does not add them twice; Val returns the count as text.
        TestServer.Login("LS31")
        If Val("SELECT COUNT(*) FROM M42_SIRSK WHERE SIRSK_CD = 'T30S'") = "0" Then
            ' An ordinary supplier (type '0') with one purchase slip of 3030 that falls inside the
            ' period set below.
            Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIRSK_SYUBETU) VALUES ('0001', 'T30S', 'T30S', N'三〇資材', N'三〇', '0')",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, KEIJO_FL) VALUES ('0001', 930001, 930001, '20260115', 'T30S', 'T30S', 1)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, DENKU_CD, KIN, SUR, TANKA) VALUES ('0001', 930001, 1, 1, '110', 3030, 1, 3030)")
        End If
        Using ui As New Ui, frm As New FRM_LS31_001
            frm.Show()
            Ui.Find(Of Control)(frm, "txtKikanFr").Text = "20260101"
            Ui.Find(Of Control)(frm, "txtKikanTo").Text = "20260131"
            Ui.Find(Of Control)(frm, "txtSirskCdFr").Text = "T30S"
            Ui.Find(Of Control)(frm, "txtSirskCdTo").Text = "T30S"
            Ui.Click(frm, "btnSearch")
            ' With the own-company option at its default the ordinary supplier is filtered out, so
            ' the search must report no data.
            Assert.That(ui.Messages, Has.Member("該当データがありません"), "own-company suppliers only by default")
            ' Cleared so the next assertion's failure text lists only what the second search
            ' reported.
            ui.Messages.Clear()
            ' Index 0 of the own-company combo lets ordinary suppliers in as well.
            Ui.Find(Of ComboBox)(frm, "cboJisya").SelectedIndex = 0
            Ui.Click(frm, "btnSearch")
            Dim sh = Ui.Sheet(frm)
            ' Each row is flattened to its pipe-joined cell texts, and some row must hold both the
            ' supplier code and the 3030 amount.
            Assert.That(Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text))),
                        Has.Some.Contains("T30S").And.Contains("3030"), String.Join(",", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU62_ListsAShippedOrderWithItsBaseFee()
        TestServer.Login("LU62")
        ' Order 6201 has a goods line (GYO_SYU_FL 0, 2 at 100) and a base fee line (GYO_SYU_FL 1,
        ' no product code, 2 at 500) under the same JMEI_SEQ, and only the goods line is shipped,
        ' on the first day of the search period.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, OYA_FL, SIYO_KBN) VALUES ('0001', 'T62', 'T62', N'六二建設', N'六二', 1, 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'R62', N'日極', N'日極', 111)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, START_YMD, HAIT_YMD) VALUES ('0001', 6201, '6201', 'T62', '20261201', '20261201')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA) VALUES ('0001', 6201, 1, 1, 0, 'H62', N'六二足場', 'R62', 2, 100), ('0001', 6201, 1, 2, 1, '', N'基本料', 'R62', 2, 500)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JYU_NO, JMEI_SEQ, SYUKKA_SUR, TANKA, START_YMD, HAIT_YMD, TOKSK_CD, HIN_CD, HIN_SYU_CD) VALUES ('0001', 6201, 6201, '6201', 1, 2, 100, '20261201', '20261201', 'T62', 'H62', 'R62')")
        Using ui As New Ui, frm As FRM_LU62_001 = Ui.Shown(Of FRM_LU62_001)("LU62")
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanFr").Value = #12/1/2026#
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanTo").Value = #12/31/2026#
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T62"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' The workbook produced by F11 under that name must include both the product name and
            ' the 500 of the base fee.
            Assert.That(ui.Book(frm, "btnF11", "予定金額確認表.xlsx"), Does.Contain("六二足場").And.Contains("500"))
        End Using
    End Sub

    <Test>
    Public Sub LU62_ListsAReturnNotYetInspected()
        TestServer.Login("LU62")
        ' The same order shape under codes with an H suffix, so the other LU62 test's rows do not
        ' mix in, plus a return of 1 of the 2 shipped units nine days after shipment.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, OYA_FL, SIYO_KBN) VALUES ('0001', 'T62H', 'T62H', N'六二返却', N'六二返', 1, 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR) VALUES ('0001', 'R62H', N'日極', N'日極', 111)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, START_YMD, HAIT_YMD) VALUES ('0001', 6211, '6211', 'T62H', '20261201', '20261201')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA) VALUES ('0001', 6211, 1, 1, 0, 'H62H', N'六二返却足場', 'R62H', 2, 100), ('0001', 6211, 1, 2, 1, '', N'基本料', 'R62H', 2, 500)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JYU_NO, JMEI_SEQ, SYUKKA_SUR, TANKA, START_YMD, HAIT_YMD, TOKSK_CD, HIN_CD, HIN_SYU_CD) VALUES ('0001', 6211, 6211, '6211', 1, 2, 100, '20261201', '20261201', 'T62H', 'H62H', 'R62H')",
            "INSERT INTO D13_HENKYAK (KAISYA_CD, HENK_DATA_NO, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, HENK_YMD, HENK_SUR) VALUES ('0001', 6211, 6211, 6211, 1, '6211', '20261210', 1)")
        Using ui As New Ui, frm As FRM_LU62_001 = Ui.Shown(Of FRM_LU62_001)("LU62")
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanFr").Value = #12/1/2026#
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanTo").Value = #12/31/2026#
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T62H"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh = Ui.Sheet(frm, "spd1")
            ' Column 3 of spd1 is expected to show the return's month and day.
            Assert.That(Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 3).Text), Has.Some.Contains("12/10"))
        End Using
    End Sub

    <Test>
    Public Sub D17_PreviewFillsTheRentalCertificate()
        ' Only the names and the rental start are seeded; the form comes from DL11D17Tests.D17
        ' given btnF8 and this data number.
        Sql("INSERT INTO D17_CAR_RENT (KAISYA_CD, DATA_NO, KARI_NAME, UNTE_NAME, KASI_KIKAN_FROM_YMD) VALUES ('0001', 93001, N'三〇借受', N'三〇運転', '20261201')")
        Using ui As New Ui, frm As CarRentalEntryForm = DL11D17Tests.D17("btnF8", "93001")
            ' The borrower and driver names must appear among the certificate cells, and the
            ' 借受人_氏名 marker text must not remain.
            Assert.That(Certificate(ui, frm), Has.Member("三〇借受").And.Member("三〇運転").And.No.Member("**借受人_氏名"))
        End Using
    End Sub

    <Test>
    Public Sub D17_PreviewKeepsTheZerosOfAWholeUnitPrice()
        ' A whole unit price of 1500 with TANKA_INJI_DEC_ZERO set to '0' for D17; the printed
        ' 1,500 must keep its trailing zeros, so 1,5 must not appear.
        Sql("INSERT INTO D17_CAR_RENT (KAISYA_CD, DATA_NO, KARI_NAME, UNTE_NAME, KASI_KIKAN_FROM_YMD, KIN_KIHON_TANKA) VALUES ('0001', 93002, N'三〇単価', N'三〇運転', '20261201', 1500)",
            "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, INPMAN) VALUES ('0001', 'D17', '', 'TANKA_INJI_DEC_ZERO', 'TANKA_INJI_DEC_ZERO', 'TANKA_INJI_DEC_ZERO', '0', '1', '1', '0001')")
        Try
            Using ui As New Ui, frm As CarRentalEntryForm = DL11D17Tests.D17("btnF8", "93002")
                Assert.That(Certificate(ui, frm), Has.Member("1,500").And.No.Member("1,5"))
            End Using
        Finally
            ' Sets the option to '2' whether or not the test passed, so later D17 previews do not
            ' run with '0'; the inserted setting row itself stays.
            Sql("UPDATE C15_UNYO SET UNYO_VAL = '2' WHERE PG_ID = 'D17' AND UNYO_KEY = 'TANKA_INJI_DEC_ZERO'")
        End Try
    End Sub

    ''' <summary>F10 with only 貸渡証 ticked: the cells of the previewed 貸渡証.</summary>
    Friend Shared Function Certificate(ByVal ui As Ui, ByVal frm As CarRentalEntryForm) As List(Of String)
        ' The preview window is registered for closing so it does not stay open after F10.
        ui.CloseForms.Add("FRM_COM01_Preview")
        Ui.Find(Of CheckBox)(frm, "chkKasiwatasisyou").Checked = True
        Ui.Find(Of CheckBox)(frm, "chkRyosyu").Checked = False
        Ui.Find(Of CheckBox)(frm, "chkKasiwatasibo").Checked = False
        Ui.Press(frm, "btnF10")
        ' The report object is a non-public instance property, read through reflection after F10
        ' has run.
        Dim rep = CType(frm.GetType.GetProperty("XlsxReport1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), AdvanceSoftware.VBReport7.Xlsx.XlsxReport)
        Dim doc = rep.GetDocument("貸渡証")
        ' A missing document fails here with the collected messages instead of a null reference
        ' further down.
        Assert.That(doc, [Is].Not.Null, String.Join(" / ", ui.Messages))
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "d17.xlsx")
        ' The document is saved through a viewer control so EPPlus can read its cells from the
        ' file.
        Call New AdvanceSoftware.VBReport7.ViewerControl With {.Document = doc}.SaveAs(path, AdvanceSoftware.VBReport7.xlsVersion.V2003)
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
            ' Every worksheet's used range is flattened to cell texts, so callers test membership
            ' without knowing cell addresses.
            Return pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text).ToList
        End Using
    End Function
End Class
