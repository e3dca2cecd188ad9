Imports NUnit.Framework

''' <summary>Billing records of sales (LU10 → LU11/DL18), sites registered from D06's slip, and the window each program stores for the menu.</summary>
<TestFixture>
Public Class StoredRecordsTests

    ''' <summary>
    ''' Seeds the data once for all three tests. Slip classes 4 and 5 match the DEN_BNR_CD of
    ''' categories 410 and 510 inserted below. The guarded inserts skip rows that other fixtures may
    ''' already have created.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        ' Logs in as LU10 before the seeding statements run, the same program the first test logs
        ' in as before the closing.
        TestServer.Login("LU10")
        ' Adds a numbering row for each of the two slip classes, with numbers 1 to 999999, only
        ' when the company has none yet.
        For Each k As String In {"4", "5"}
            Sql("INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) SELECT '0001', '" & k & "', 0, 0, 0, 1, 999999 WHERE NOT EXISTS (SELECT 1 FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '" & k & "')")
        Next
        ' L26K rents 2 items at 100 a day, shipped 2026/01/01 and still out at the closing of 2026/01/31.
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, URIK_FUGO) SELECT '0001', '991', N'消費税', '9', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '991')",
            "INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY) VALUES ('0001', 'K26', N'振込', 1, 1, 1, 10)",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('Z26', '20000101', 10)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SEK_PRN_FL, SIME_TIME) VALUES ('0001', 'L26K', 'L26K', N'二六継続', N'二六継', '0001', '" & gstrInpJigyou & "', 1, 1, 99, 'K26', 1, '2025/12/31 00:00:00')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_BNR, SIYO_KBN) VALUES ('0001', 'L2D', N'日極', 111, 1)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, START_YMD, TOKSK_CD, TOKSK_NM1, GENKAKE_FL, SIME_TYPE) VALUES ('0001', 92611, 'L26J', '20260101', '20260101', 'L26K', N'二六継続', 1, 0)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, SUR, TANKA, SYUKKA_FL) VALUES ('0001', 92611, 1, 1, '410', 'L26H', N'足場', 'L2D', 'Z26', 2, 100, 1)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, START_YMD, DENKU_CD, HIN_CD, HIN_SYU_CD, TOKSK_CD, SYUKKA_SUR, TANKA) VALUES ('0001', 92611, 92611, 1, '20260101', '410', 'L26H', 'L2D', 'L26K', 2, 100)")
        ' Order entry D06 for T26A and T26B.
        Sql("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT 'D6', N'課税10', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = 'D6')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) SELECT 'D6', '20000101', 10 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = 'D6')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '410', N'受注', '4', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '410')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '510')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) SELECT '0001', 'D6', N'販売', 0, 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE HIN_SYU_CD = 'D6')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, TAX_PROC_FL, NHN_PRN_FL, NHNSEQ_PRN_FL, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T26A', N'二六甲商事', N'二六甲', 'T26A', 21, 1, 1, 1, 1), ('0001', 'T26B', N'二六乙商事', N'二六乙', 'T26B', 21, 1, 1, 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, NOUHIN_PRIN_FL, SIYO_KBN) VALUES ('0001', 'H26', N'単管', 'D6', 'D6', 1, 1)")
    End Sub

    ''' <summary>The orders entered here (today's date) would show in the other programs' lists of today.</summary>
    <OneTimeTearDown>
    Public Sub Cleanup()
        ' Deletes child rows before their heads, D11_URI_HD only after D12_URI_BD. For
        ' "D12_URI_BD" the statement becomes DELETE FROM D12_URI_BD WHERE DATA_NO IN (SELECT
        ' DATA_NO FROM D11_URI_HD WHERE TOKSK_CD IN ('T26A', 'T26B')). Every table not starting
        ' with "D1" is matched through D06_JYU_HD's JDATA_NO.
        For Each t As String In {"D12_URI_BD", "D11_URI_HD", "D08_SYUKKA", "D42_NYUSYU_BD", "D41_NYUSYU_HD", "D07_JYU_BD"}
            ' Calls RunSql directly rather than Sql, so a failing delete does not fail the
            ' teardown.
            gcnnMain.RunSql("DELETE FROM " & t & If(t.StartsWith("D1"), " WHERE DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD", " WHERE JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD") & " WHERE TOKSK_CD IN ('T26A', 'T26B'))")
        Next
        ' D06_JYU_HD goes last because every delete in the loop above except the two D1 tables
        ' selects its order numbers from it.
        gcnnMain.RunSql("DELETE FROM D06_JYU_HD WHERE TOKSK_CD IN ('T26A', 'T26B')")
        ' Restores the default program id LU43 for the fixtures that run after this one.
        TestServer.Login()
    End Sub

    ''' <summary>The continuation is billed as 510 (掛売上): the sales queries take categories with GENKAKE_FL 1 and a sign for receivables, which the other fixtures' 510 lacks.</summary>
    <Test>
    Public Sub LU10_ClosingsSalesShowInTheBillingListAndTheInvoice()
        ' Keeps the current flags as "sign,flag", split into old(0) and old(1), so the Finally
        ' block can put them back.
        Dim old() As String = Val("SELECT URIK_FUGO || ',' || GENKAKE_FL FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '510'").Split(","c)
        Sql("UPDATE C06_DENKU SET URIK_FUGO = 1, GENKAKE_FL = 1 WHERE KAISYA_CD = '0001' AND DENKU_CD = '510'")
        Try
            TestServer.Login("LU10")
            ' Answer Yes confirms every message box the closing raises. Their texts become the
            ' failure message of the assertion.
            Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As New FRM_LU10_001
                frm.Show()
                ' Lets the form's Load and first paint run before its fields are filled.
                Application.DoEvents()
                Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
                Ui.Find(Of Control)(frm, "txtSeqskCd_Fr").Text = "L26K"
                Ui.Find(Of Control)(frm, "txtSeqskCd_To").Text = "L26K"
                Ui.Click(frm, "btnSearch")
                Ui.Click(frm, "btnF5")
                ' The closing moves the customer's billing closing date on. The expected value
                ' ends in 99, the SIME_YMD1 given to L26K in Data.
                Assert.That(Val("SELECT SEIQ_SIM_YMD FROM M32_TOKSK WHERE TOKSK_CD = 'L26K'"), [Is].EqualTo("20260199"), String.Join("/", ui.Messages))
            End Using
            ' The continuation 2 x 100 x 31 days = 6,200 and the closing's tax slip 620.
            Using ui As New Ui, frm As FRM_LU11_001 = Ui.Shown(Of FRM_LU11_001)("LU11")
                ' LU11's date box takes a Date through Value, unlike the text fields of LU10 and
                ' DL18.
                Ui.Find(Of Ctl_GcColorDate)(frm, "txtSimeDate").Value = #1/31/2026#
                Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "L26K" : Ui.Find(Of Control)(frm, "txtSeqskCdTo").Text = "L26K"
                Ui.Click(frm, "btnSearch")
                ' Book deletes any old workbook, presses F11 and joins all cells with "|". 6,200 +
                ' 620 = 6,820 is the expected billed total, written with a thousands separator.
                Assert.That(ui.Book(frm, "btnF11", "請求一覧表.xlsx"), Does.Contain("L26K").And.Contains("6,820"))
            End Using
            ' Shown logs in as DL18 and waits until the form is enabled again before the fields
            ' are set.
            Using ui As New Ui, frm As InvoicePrintForm = Ui.Shown(Of InvoicePrintForm)("DL18")
                Ui.Find(Of Control)(frm, "txtSimeDate").Text = "20260131"
                Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "L26K"
                Ui.Click(frm, "btnSearch")
                ' The CSV writes the same total without a separator. Single fails unless exactly
                ' one line mentions L26K.
                Assert.That(Ui.Csv(frm, "請求書.csv").Split({vbCrLf}, StringSplitOptions.None).Single(Function(l) l.Contains("L26K")), Does.Contain("6820"))
            End Using
        Finally
            ' Runs in Finally, so it happens even when an assertion above fails, for the two
            ' programs opened through Shown.
            FK01_FncClear_PGID("LU11", "") : FK01_FncClear_PGID("DL18", "")
            ' Writes back the values read at the start, so the other fixtures see 510 as they set
            ' it.
            Sql("UPDATE C06_DENKU SET URIK_FUGO = " & old(0) & ", GENKAKE_FL = " & old(1) & " WHERE KAISYA_CD = '0001' AND DENKU_CD = '510'")
        End Try
    End Sub

    ''' <summary>The site registered for the customer and the shipments of its latest order, as "GENBA_CD|SIYO_KBN|shipments".</summary>
    Private Shared Function Shipped(ByVal tokskCd As String) As String
        ' Takes the customer's highest JDATA_NO as its latest order and joins its site by both
        ' customer and site code. It counts that order's D08_SYUKKA rows. An order without a
        ' matching site gives no row, so Val returns "" and the comparison fails. For example,
        ' "000001|1|1" means site 000001, SIYO_KBN 1 and one shipment.
        Return Val("SELECT G.GENBA_CD || '|' || G.SIYO_KBN || '|' || (SELECT COUNT(*) FROM D08_SYUKKA AS S WHERE S.JDATA_NO = H.JDATA_NO) FROM D06_JYU_HD AS H INNER JOIN M33_GENBA AS G ON G.TOKSK_CD = H.TOKSK_CD AND G.GENBA_CD = H.GENBA_CD" &
                   " WHERE H.JDATA_NO = (SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = '" & tokskCd & "')")
    End Function

    ''' <summary>
    ''' Enters an order naming a site without a code, then copies it to a second customer, and
    ''' checks both times that a site is registered and the order shipped.
    ''' </summary>
    <Test>
    Public Sub D06_ShipsToASiteRegisteredFromItsSlip_AlsoOnACopyForAnotherCustomer()
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            ' F7, customer T26A, one line of 3 x H26 at 100, a site named but not coded, and F5 (registering the site: Yes)
            D06FormTests.NewOrder(frm, "T26A", "H26", 3D, 100D)
            ' Only the name is typed; the code 000001 expected below must come from the
            ' registration on F5.
            Ui.Find(Of Control)(frm, "txtGenbaNm1").Text = "二六現場"
            D06FormTests.Key(frm, "btnF5")
            Assert.That(Shipped("T26A"), [Is].EqualTo("000001|1|1"), String.Join("/", ui.Messages))
            ' 伝票複写 (F8 the order, F10 to T26B): the site's name goes with the copy and is registered for T26B on F5.
            D06FormTests.Open(frm, "btnF8", Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T26A'"))
            ' The handler must be registered before F10 opens the copy dialog, where it enters the
            ' new customer.
            D06FormTests.OnDialog("FRM_D06_004", Sub(f) Ui.Find(Of Control)(f, "txtTokskCd_New").Text = "T26B")
            D06FormTests.Key(frm, "btnF10")
            D06FormTests.Key(frm, "btnF5")
            ' T26B also expects 000001. Since Shipped matches sites by customer, this is a new
            ' site row numbered within T26B, not T26A's.
            Assert.That(Shipped("T26B"), [Is].EqualTo("000001|1|1"), String.Join("/", ui.Messages))
        End Using
    End Sub

    ''' <summary>Each program shows its form as the menu's wait expects: its window stored for this terminal in C14_ACTIVE_PG.</summary>
    <Test>
    Public Sub Programs_StoreTheirWindowWhenTheirFormShows()
        ' Each key is used both as the login program id and as the PG_ID looked up in
        ' C14_ACTIVE_PG, so it must match its form.
        Dim forms As New Dictionary(Of String, Type) From {
            {"DL01", GetType(FRM_DL01_001)}, {"F02", GetType(FRM_F02_001)}, {"M71", GetType(FRM_M71_001)}, {"C22", GetType(FRM_C22_001)}, {"F01", GetType(FRM_F01_001)},
            {"LU03", GetType(FRM_LU03_001)}, {"D53", GetType(FRM_D53_001)}, {"D57", GetType(FRM_D57_001)}, {"M29", GetType(FRM_M29_001)}, {"M50", GetType(FRM_M50_001)},
            {"DR01", GetType(FRM_DR01_001)}, {"DR06", GetType(FRM_DR06_001)}, {"DR41", GetType(FRM_DR41_001)}, {"DR21", GetType(FRM_DR21_001)}, {"DR31", GetType(FRM_DR31_001)},
            {"LS10", GetType(FRM_LS10_001)}, {"LS31", GetType(FRM_LS31_001)}, {"LU19", GetType(FRM_LU19_001)}, {"LU20", GetType(FRM_LU20_001)}, {"LU22", GetType(FRM_LU22_001)},
            {"LU42", GetType(FRM_LU42_001)}, {"C01", GetType(FRM_C01_001)}}
        ' Collects every failing program, so one run reports all of them instead of stopping at
        ' the first.
        Dim missing As New List(Of String)
        Try
            For Each p As KeyValuePair(Of String, Type) In forms
                TestServer.Login(p.Key)
                ' Each form type needs a parameterless constructor.
                Using ui As New Ui, frm As Form = CType(Activator.CreateInstance(p.Value), Form)
                    frm.Show()
                    Application.DoEvents()
                    ' The stored HWND text is compared with the handle's Int64 digits. A missing
                    ' row reads as "" and counts as missing.
                    If Val("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND PG_ID = '" & p.Key & "' AND TANID = '" & gstrTanmatu & "'") <> frm.Handle.ToInt64.ToString Then missing.Add(p.Key)
                End Using
                ' Runs after the Using block has disposed the form, once for each program.
                FK01_FncClear_PGID(p.Key, "")
            Next
        Finally
            ' Restores the default login even when a form throws while showing.
            TestServer.Login()
        End Try
        ' On failure the message lists the program ids whose window was not stored.
        Assert.That(missing, [Is].Empty)
    End Sub
End Class
