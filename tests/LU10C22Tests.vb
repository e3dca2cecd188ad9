Imports NUnit.Framework

''' <summary>Billing closing LU10 and slip import C22 through their own forms.</summary>
<TestFixture>
Public Class LU10C22Tests
    ''' <summary>
    ''' Runs once for the fixture, logged in as C22.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("C22")
        For Each k As String In {"0", "1", "3", "4", "5", "6"}
            ' Adds a numbering row with range 1 to 999999 for each of the six slip classes. The
            ' WHERE NOT EXISTS guard turns the insert into a no-op when the row is already there,
            ' so repeated runs add no second row.
            Sql("INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) SELECT '0001', '" & k & "', 0, 0, 0, 1, 999999 WHERE NOT EXISTS (SELECT 1 FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '" & k & "')")
        Next
        ' Seeds T22 (TAX_PROC_FL 0) and T22D (TAX_PROC_FL 1) for C22, plus item H22 taxed at 10
        ' under Z22. For LU10 it seeds L10T, with an opening balance of 12000 and January sale
        ' 91010 of 5000 plus 500 tax. It also seeds L10K, whose order L10J shipped 2 units on
        ' 20251210 and was billed by sale 91012. The LU10 assertions below are checked against
        ' these numbers.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, SIME_YMD1, KAISYU_CD1, TAX_PROC_FL) VALUES ('0001', 'T22', 'T22', N'二十二商事', N'二十二', '0001', '01', 1, 99, 'K22', 0)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, SIME_YMD1, KAISYU_CD1, TAX_PROC_FL) VALUES ('0001', 'T22D', 'T22D', N'伝票税商事', N'伝票税', '0001', '01', 1, 99, 'K22', 1)",
            "INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY) VALUES ('0001', 'K22', N'現金', 1, 1, 1, 10)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H22', N'二十二号', N'二十二', 'Z22', 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, SIYO_KBN) SELECT '0001', '001', N'販売', 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = '001')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('Z22', '20000101', 10)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SIME_TIME) VALUES ('0001', 'L10T', 'L10T', N'十商事', N'十', '0001', '01', 1, 1, 99, 'K22', '2025/12/31 00:00:00')",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) VALUES ('0001', 'L10T', '20251299', 12000)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, SIME_YMD, GENKAKE_FL, KEIJO_FL, SIME_TYPE) VALUES ('0001', 91010, 91010, '20260115', 'L10T', 'L10T', '20260199', 1, 1, 0)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI) VALUES ('0001', 91010, 1, '510', 5000, 5000, 500)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '510')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '410', N'受注', '4', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '410')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SIME_TIME) VALUES ('0001', 'L10K', 'L10K', N'十継続', N'十継', '0001', '01', 1, 1, 99, 'K22', '2025/12/31 00:00:00')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_BNR, SIYO_KBN) VALUES ('0001', 'L1D', N'日極', 111, 1)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, START_YMD, TOKSK_CD, TOKSK_NM1, GENKAKE_FL, SIME_TYPE) VALUES ('0001', 91011, 'L10J', '20251210', '20251210', 'L10K', N'十継続', 1, 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, SUR, TANKA, SYUKKA_FL) VALUES ('0001', 91011, 1, 1, '410', 'L10H', N'足場', 'L1D', 'Z22', 2, 100, 1)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, START_YMD, DENKU_CD, HIN_CD, HIN_SYU_CD, TOKSK_CD, SYUKKA_SUR, TANKA) VALUES ('0001', 91011, 91011, 1, '20251210', '410', 'L10H', 'L1D', 'L10K', 2, 100)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, SIME_YMD, GENKAKE_FL, KEIJO_FL, JDATA_NO) VALUES ('0001', 91012, 91012, '20251231', 'L10K', 'L10K', '20251299', 1, 1, 91011)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SYUKKA_DATA_NO, SUR, KIN) VALUES ('0001', 91012, 1, 1, '510', 91011, 2, 4400)")
    End Sub

    ''' <summary>Opens LU10 and searches the closing of 2026/01/31 for one customer.</summary>
    Private Shared Function Search(ByVal ui As Ui, Optional ByVal cd As String = "L10T") As FRM_LU10_001
        ' Builds FRM_LU10_001 directly. Application.DoEvents after Show processes the pending
        ' window messages before the fields are filled. Setting From and To to the same code
        ' limits the search to one billing code.
        TestServer.Login("LU10")
        Dim frm As New FRM_LU10_001
        frm.Show()
        Application.DoEvents()
        Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
        Ui.Find(Of Control)(frm, "txtSeqskCd_Fr").Text = cd
        Ui.Find(Of Control)(frm, "txtSeqskCd_To").Text = cd
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    Private Shared Function Sheet(ByVal frm As FRM_LU10_001) As FarPoint.Win.Spread.SheetView
        Return Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
    End Function

    <Test>
    Public Sub LU10_SearchListsTheCustomersDueAndSelectsThem()
        ' L10T must give exactly one row, selected right after the search. btnNone clears the
        ' selection and btnAll selects a range covering that row. Recorded messages are shown if
        ' the row count is wrong.
        Using ui As New Ui, frm As FRM_LU10_001 = Search(ui)
            Assert.That(Sheet(frm).RowCount, [Is].EqualTo(1), String.Join("/", ui.Messages))
            Assert.That(Sheet(frm).SelectionCount, [Is].EqualTo(1))
            Ui.Click(frm, "btnNone")
            Assert.That(Sheet(frm).SelectionCount, [Is].EqualTo(0))
            Ui.Click(frm, "btnAll")
            Assert.That(Sheet(frm).GetSelections()(0).RowCount, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub LU10_SearchListsABillingCodeDueOnlyThroughASlipOfACustomerItBills()
        ' L10S is the billing code of customer L10C. Sale 91013 is filed under L10C with SEQSK_CD
        ' L10S, so the search for L10S must still find one row through that slip.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SIME_TIME) VALUES ('0001', 'L10S', 'L10S', N'十請求', '0001', '01', 1, 1, 20, 'K22', '2025/12/31 00:00:00')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1) VALUES ('0001', 'L10C', 'L10S', N'十得意', '0001', '01', 1, 1, 20, 'K22')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, SIME_YMD, GENKAKE_FL, KEIJO_FL, SIME_TYPE) VALUES ('0001', 91013, 91013, '20260115', 'L10C', 'L10S', '20260199', 1, 1, 0)")
        TestServer.Login("LU10")
        Using ui As New Ui, frm As New FRM_LU10_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
            Ui.Find(Of Control)(frm, "txtSeqskCd_Fr").Text = "L10S"
            Ui.Find(Of Control)(frm, "txtSeqskCd_To").Text = "L10S"
            ' cboJigyou is set to its first entry before the search.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboJigyou").SelectedIndex = 0
            Ui.Click(frm, "btnSearch")
            Assert.That(Sheet(frm).RowCount, [Is].EqualTo(1), String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU10_ReferenceShowsTheLastBilling()
        Using ui As New Ui, frm As FRM_LU10_001 = Search(ui)
            ui.CloseForms.Add("FRM_LU10_002")
            Ui.Click(frm, "btnSankou")
            Assert.That(ui.Messages, Has.Some.EqualTo("請求締切処理　参照"))
            ' A fresh FRM_LU10_002 is shown to read lblInfo. Its 12,000 is L10T's ST_SEZN_KIN in
            ' M63_SEQSK_ZAN.
            Using dlg As New FRM_LU10_002
                dlg.Show()
                Assert.That(Ui.Find(Of Label)(dlg, "lblInfo").Text, Does.Contain("L10T").And.Contain("前回請求額：12,000"))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub LU10_ClosingWritesTheBillingRecord()
        Using ui As New Ui, frm As FRM_LU10_001 = Search(ui)
            ' ui.Answer = Yes answers the confirmation that F5 raises.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            ' Closing must write a billing record for L10T and set SEIQ_SIM_YMD to 20260199.
            Assert.That(Val("SELECT SEQSK_CD FROM LU10_SEIQ WHERE SEQSK_CD = 'L10T'"), [Is].EqualTo("L10T"), String.Join("/", ui.Messages))
            Assert.That(Val("SELECT SEIQ_SIM_YMD FROM M32_TOKSK WHERE TOKSK_CD = 'L10T'"), [Is].EqualTo("20260199"))
            Assert.That(CDec(Val("SELECT SUM(KAISYU_KIN) FROM R13_KAISYU_YOTEI WHERE SEQSK_CD = 'L10T'")), [Is].EqualTo(5000D))
        End Using
    End Sub

    ''' <summary>Closes L10K, whose 2 rented items are billed up to 2025/12/31, and gives its continuation line as "SUR/KIN/KIKAN_FROM x slips".</summary>
    Private Shared Function CloseL10K(ByVal araikae As Boolean) As String
        Using ui As New Ui, frm As FRM_LU10_001 = Search(ui, "L10K")
            ui.Answer = DialogResult.Yes
            ' chkAraikae is set before F5, so each call can close with it on or off.
            Ui.Find(Of CheckBox)(frm, "chkAraikae").Checked = araikae
            Ui.Click(frm, "btnF5")
            Assert.That(Val("SELECT SEIQ_SIM_YMD FROM M32_TOKSK WHERE TOKSK_CD = 'L10K'"), [Is].EqualTo("20260199"), String.Join("/", ui.Messages))
        End Using
        ' Every query below shares this FROM/WHERE tail, so SUR, KIN and KIKAN_FROM are read from
        ' the same continuation lines (KEIZOKU_FL 1 on header and body) of L10K's 20260199
        ' closing. The count reports how many such lines exist.
        Const q As String = " FROM D12_URI_BD AS B INNER JOIN D11_URI_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO WHERE H.KEIZOKU_FL = 1 AND B.KEIZOKU_FL = 1 AND H.SEQSK_CD = 'L10K' AND H.SIME_YMD = '20260199'"
        Return CDec(Val("SELECT B.SUR" & q)).ToString("0") & "/" & CDec(Val("SELECT B.KIN" & q)).ToString("0") & "/" & Val("SELECT B.KIKAN_FROM" & q) & " x" & Val("SELECT COUNT(*)" & q)
    End Function

    <Test, Order(1)>
    Public Sub LU10_ClosingBillsTheContinuationOfARentalStillOut()
        ' The 2 units come from the D08 shipment. The period starts on 20260101 because billing
        ' already reached 2025/12/31, and there must be exactly one line.
        Assert.That(CloseL10K(False), [Is].EqualTo("2/6200/20260101 x1"))
    End Sub

    <Test, Order(2)>
    Public Sub LU10_RemakeRedoesTheContinuationAfterAReturn()
        ' The first closing only guarantees a continuation exists. Its result is not checked.
        CloseL10K(False)
        ' Records a return of 1 of the 2 units on 20260120.
        Sql("INSERT INTO D13_HENKYAK (KAISYA_CD, SYUKKA_DATA_NO, HENK_YMD, HENK_SUR) VALUES ('0001', 91011, '20260120', 1)")
        ' Closing again without chkAraikae must leave the line at 2/6200.
        Assert.That(CloseL10K(False), [Is].EqualTo("2/6200/20260101 x1"))
        ' With chkAraikae the line must be remade for 1 unit and 3100, and still be a single line.
        Assert.That(CloseL10K(True), [Is].EqualTo("1/3100/20260101 x1"))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE SEQSK_CD = 'L10K' AND DEN_NO = 999999999"), [Is].EqualTo("1"), "one tax slip after three closings")
    End Sub

    <Test>
    Public Sub LU10_CancelReturnsToTheConditions()
        Using ui As New Ui, frm As FRM_LU10_001 = Search(ui)
            ' F6 must re-enable btnSearch and disable btnAll.
            Ui.Click(frm, "btnF6")
            Assert.That(Ui.Find(Of Control)(frm, "btnSearch").Enabled And Not Ui.Find(Of Control)(frm, "btnAll").Enabled, [Is].True)
        End Using
    End Sub

    <Test>
    Public Sub LU10_RefusesAnEmptyDate()
        ' No DoEvents is needed here. Clearing txtSimeYmd and searching must only raise the
        ' date-required message.
        TestServer.Login("LU10")
        Using ui As New Ui, frm As New FRM_LU10_001
            frm.Show()
            Ui.Find(Of Control)(frm, "txtSimeYmd").Text = ""
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Some.EqualTo("請求締切日を入力して下さい。"))
        End Using
    End Sub

    ''' <summary>Writes the file, picks orders (0) or sales (1) on C22 and presses F5.</summary>
    Private Shared Function Import(ByVal text As String, Optional ByVal taisyo As Integer = 1) As List(Of String)
        ' Every call overwrites the same temp file C22Test.csv, then logs in and opens a new
        ' FRM_C22_001. Index 1 of cboTaisyo takes sales lines and 0 takes order lines.
        Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "C22Test.csv")
        IO.File.WriteAllText(f, text)
        TestServer.Login("C22")
        Using ui As New Ui, frm As New FRM_C22_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of TextBox)(frm, "txtFileNm").Text = f
            Ui.Find(Of ComboBox)(frm, "cboTaisyo").SelectedIndex = taisyo
            Ui.Click(frm, "btnF5")
            Return ui.Messages
        End Using
    End Function

    <Test>
    Public Sub C22_ImportsSalesAndOrderSlipsFromAFile()
        ' Each sales line yields one slip. The expected SUM of 1500 is 1000 + 500, the last field
        ' of each line.
        Assert.That(Import("20260110,T22,H22,,2,1000" & vbCrLf & "20260111,T22,H22,,1,500" & vbCrLf), Has.Some.StartsWith("2件の伝票を取込みました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE TOKSK_CD = 'T22' AND IMPORT_FL = 1"), [Is].EqualTo("2"))
        Assert.That(CDec(Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE HIN_CD = 'H22'")), [Is].EqualTo(1500D))
        ' An order line has eight fields and must give one imported D06 header.
        Assert.That(Import("20260110,T22,20260110,H22,,001,3,200" & vbCrLf, 0), Has.Some.StartsWith("1件の伝票を取込みました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE TOKSK_CD = 'T22' AND IMPORT_FL = 1"), [Is].EqualTo("1"))
    End Sub

    ''' <summary>T22D closes monthly with tax per slip, a pair the customer master refuses.</summary>
    <Test>
    Public Sub C22_RefusesSlipsWhoseClosingAndTaxTypesClash()
        ' In the masters, T22D differs from T22 in TAX_PROC_FL 1. Both the sales format and the
        ' order format must be refused with the error message and leave no slip.
        Assert.That(Import("20260110,T22D,H22,,2,1000" & vbCrLf), Has.Some.StartsWith("取込データにエラーがありました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE TOKSK_CD = 'T22D'"), [Is].EqualTo("0"))
        Assert.That(Import("20260110,T22D,20260110,H22,,001,3,200" & vbCrLf, 0), Has.Some.StartsWith("取込データにエラーがありました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE TOKSK_CD = 'T22D'"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub C22_RefusesAFileWithoutSlips()
        ' An empty file must give the no-data message.
        Assert.That(Import(""), Has.Some.Contains("指定されたファイルには、有効な取込データがありません。"))
        ' A line with only two fields must give the error message instead.
        Assert.That(Import("20260110,T22" & vbCrLf), Has.Some.StartsWith("取込データにエラーがありました。"))
    End Sub
End Class
