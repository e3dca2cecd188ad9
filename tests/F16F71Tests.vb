Imports NUnit.Framework

''' <summary>Batch slip deletion F16 and company fiscal closing F71 through their own forms.</summary>
<TestFixture>
Public Class F16F71Tests
    ''' <summary>
    ''' F16 and F71 work on company 0016 of their own, as F71 closes a whole company; one login for the
    ''' fixture, since F71's module keeps the slip classes made on the first connection.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub LogIn()
        If Val("SELECT COUNT(*) FROM M02_KAISYA WHERE KAISYA_CD = '0016'") = "0" Then
            ' Company 0016 is set up only once per database, so reruns find it already there. Its
            ' settings and program rows are copied from company 0001, and the entry-date bounds
            ' are then widened to cover every slip date seeded here. The C03 row for DEN_BNR_CD 5
            ' holds 916100, above every number seeded by hand here (916001 to 916041).
            Sql("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM) VALUES ('0016', N'十六', N'十六')",
                "INSERT INTO M20_JIGYOUSYO (KAISYA_CD, JIGYOU_CD, JIGYOU_NM, JIGYOU_RM) VALUES ('0016', '01', N'本社', N'本社')",
                "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, YAKU, SIYO_KBN) VALUES ('0016', '0001', N'担当者', N'担当者', '1', 1)",
                "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, INPMAN) SELECT '0016', PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, INPMAN FROM C15_UNYO WHERE KAISYA_CD = '0001'",
                "UPDATE C15_UNYO SET UNYO_VAL = '20000101' WHERE KAISYA_CD = '0016' AND UNYO_KEY IN ('INP_MIN_YMD', 'INP_MIN_YMD_JYUHTU')",
                "UPDATE C15_UNYO SET UNYO_VAL = '20991231' WHERE KAISYA_CD = '0016' AND UNYO_KEY IN ('INP_MAX_YMD', 'INP_MAX_YMD_JYUHTU')",
                "INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN, INPMAN) SELECT '0016', PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN, INPMAN FROM C12_PROGRAM WHERE KAISYA_CD = '0001'",
                "INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) VALUES ('0016', '5', 0, 916100, 916100, 1, 999999)")
        End If
        ' A tax rate row is added only when M01_KAZEI_BD is empty.
        If Val("SELECT COUNT(*) FROM M01_KAZEI_BD") = "0" Then Sql("INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('916', '20000101', 8)")
        Dim msg As String = ""
        ' gstrPgID must be F71 before FK01_Initialize. Its arguments name company 0016 and staff
        ' 0001, and it returns 0 on success with any error in msg.
        gstrPgID = "F71"
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "0016", "0001"}), [Is].EqualTo(0), msg)
    End Sub

    <OneTimeTearDown>
    Public Sub LogBackIn()
        ' Restores the default login so later fixtures do not run under company 0016.
        TestServer.Login()
    End Sub

    ''' <summary>Opens F16 on the slip type, searches the given slip dates and returns the form with the grid shown.</summary>
    Friend Shared Function Search(ByVal rad As String, ByVal fr As String, ByVal [to] As String) As BatchDeleteForm
        Dim frm As New BatchDeleteForm
        frm.Show()
        ' Show and DoEvents let Load finish before the criteria are set.
        Application.DoEvents()
        Ui.Find(Of RadioButton)(frm, rad).Checked = True
        Ui.Find(Of Control)(frm, "txtDenYmdFr").Text = fr
        Ui.Find(Of Control)(frm, "txtDenYmdTo").Text = [to]
        Ui.Click(frm, "btnSearch")
        ' The loop pumps messages until the form is enabled again or 20 seconds pass. On timeout
        ' it returns the form as it is, and the caller's assertions fail.
        Dim t As Date = Now.AddSeconds(20)
        While Not frm.Enabled AndAlso Now < t
            Application.DoEvents()
        End While
        Return frm
    End Function

    Friend Shared Function Rows(ByVal frm As BatchDeleteForm) As List(Of String)
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
        ' One string per sheet row, with the cells from column 1 onward joined with |; column 0 is
        ' left out.
        Return Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(1, sh.ColumnCount - 1).Select(Function(c) sh.Cells(r, c).Text))).ToList
    End Function

    ''' <summary>Two orders of 2016/01: T16A's can go, T16B's customer is no longer in use.</summary>
    Private Shared Sub Orders()
        ' Deletes both orders and their lines before reinserting, so every test starts from the
        ' same two. The customers are inserted only once, T16B with SIYO_KBN 0.
        Sql("DELETE FROM D06_JYU_HD WHERE JDATA_NO IN (916001, 916002)", "DELETE FROM D07_JYU_BD WHERE JDATA_NO IN (916001, 916002)")
        If Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'T16A'") = "0" Then
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES ('0016', 'T16A', 'T16A', N'十六商事', N'十六', 1)",
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES ('0016', 'T16B', 'T16B', N'休止商事', N'休止', 0)")
        End If
        For Each o As String() In {({"916001", "T16A"}), ({"916002", "T16B"})}
            ' JYU_NO is three spaces plus the six digits, nine characters in all. This is the same
            ' right-aligned form as DR06's J0601 behind four spaces.
            Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, START_YMD, TOKSK_CD, JIGYOU_CD, CHG_YMD) VALUES ('0016', " & o(0) & ", '   " & o(0) & "', '20160115', '20160116', '20160116', '" & o(1) & "', '01', '2016-01-15 10:00:00')",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, LINE_NO, JMEI_SEQ, GYO_SYU_FL, HIN_NM1) VALUES ('0016', " & o(0) & ", 1, 1, 0, N'足場板')")
        Next
    End Sub

    <Test>
    Public Sub F16_SearchListsTheOrdersAndLocksOutAnUnusedCustomer()
        Orders()
        Using ui As New Ui, frm As BatchDeleteForm = Search("radJyu", "20160101", "20160131")
            Dim r As List(Of String) = Rows(frm)
            ' Both orders are listed; the row for T16B carries the refusal text instead.
            Assert.That(r, Has.Count.EqualTo(2), String.Join(",", ui.Messages))
            Assert.That(r, Has.Some.Contains("T16A").And.Contains("足場板"))
            Assert.That(r, Has.Some.Contains("T16B").And.Contains("使用区分が「使用しない」のため削除できません"))
        End Using
    End Sub

    <Test>
    Public Sub F16_SelectAllThenDeleteRemovesOnlyTheDeletableOrder()
        Orders()
        Using ui As New Ui, frm As BatchDeleteForm = Search("radJyu", "20160101", "20160131")
            Ui.Click(frm, "btnAllSelect")
            Assert.That(Ui.Find(Of Button)(frm, "btnF5").Enabled, [Is].True)
            ' F5 after select-all deletes 916001 with its lines but keeps 916002, whose customer
            ' is not in use.
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE JDATA_NO = 916001"), [Is].EqualTo("0"))
        Assert.That(Val("SELECT COUNT(*) FROM D07_JYU_BD WHERE JDATA_NO = 916001"), [Is].EqualTo("0"))
        Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE JDATA_NO = 916002"), [Is].EqualTo("1"))
    End Sub

    <Test>
    Public Sub F16_DeletesTheTickedSalesSlip()
        Orders()
        ' The DELETE first lets the fixed number 916011 be inserted again on every run.
        Sql("DELETE FROM D11_URI_HD WHERE DATA_NO = 916011",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, JIGYOU_CD, CHG_YMD) VALUES ('0016', 916011, 916011, '20160120', '20160131', 'T16A', 'T16A', '01', '2016-01-20 10:00:00')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, GYO_SYU_FL, HIN_NM1, KIN) VALUES ('0016', 916011, 1, 1, 0, N'足場板', 1000)")
        Using ui As New Ui, frm As BatchDeleteForm = Search("radUri", "20160101", "20160131")
            Assert.That(Rows(frm), Has.Some.Contains("916011"), String.Join(",", ui.Messages))
            Ui.Click(frm, "btnAllSelect")
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE DATA_NO = 916011"), [Is].EqualTo("0"))
        Assert.That(Val("SELECT COUNT(*) FROM D12_URI_BD WHERE DATA_NO = 916011"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub F16_DeletesAReceiptOfACustomerBilledThroughAnother()
        ' T16C is billed through T16P by SEQSK_CD and has SEIQ_KAKUTEI_YMD set. A D71 program row
        ' for company 0016 is added together with them.
        If Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'T16P'") = "0" Then
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES ('0016', 'T16P', 'T16P', N'親商事', N'親', 1)",
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, SEIQ_KAKUTEI_YMD) VALUES ('0016', 'T16C', 'T16P', N'子商事', N'子', 1, '20160131')",
                "INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN, INPMAN) VALUES ('0016', 'D71', N'入金入力', 1, 127, '0001')")
        End If
        ' The receipt's TOKSK_CD is the child and its SEQSK_CD the parent, and it must still be
        ' listed and deleted.
        Sql("DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 916041",
            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, JIGYOU_CD, CHG_YMD) VALUES ('0016', 916041, 916041, '20160125', '20160131', 'T16C', 'T16P', '01', '2016-01-25 10:00:00')",
            "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, KIN) VALUES ('0016', 916041, 1, 1, 1000)")
        Using ui As New Ui, frm As BatchDeleteForm = Search("radNyk", "20160101", "20160131")
            Assert.That(Rows(frm), Has.Some.Contains("916041"), String.Join(",", ui.Messages))
            Ui.Click(frm, "btnAllSelect")
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        Assert.That(Val("SELECT COUNT(*) FROM D71_NYUKN_HD WHERE DATA_NO = 916041"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub F16_SelectNoneDeletesNothingAndCancelReturnsToTheCriteria()
        Orders()
        Using ui As New Ui, frm As BatchDeleteForm = Search("radJyu", "20160101", "20160131")
            Ui.Click(frm, "btnAllSelect")
            ' Clearing all after select-all leaves nothing ticked, so F5 deletes nothing and both
            ' orders stay.
            Ui.Click(frm, "btnAllKaijo")
            Ui.Click(frm, "btnF5")
            Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE JDATA_NO IN (916001, 916002)"), [Is].EqualTo("2"))
            Ui.Click(frm, "btnSearch")
            ' Waits here without the 20-second limit that Search uses.
            While Not frm.Enabled
                Application.DoEvents()
            End While
            ' F6 is expected to hide the grid and enable the criteria panel again.
            Ui.Click(frm, "btnF6")
            Assert.That(Ui.Find(Of Control)(frm, "spd1").Visible, [Is].False)
            Assert.That(Ui.Find(Of Control)(frm, "pnlJoken").Enabled, [Is].True)
        End Using
    End Sub

    <Test>
    Public Sub F16_RefusesAReversedDateRange()
        Using ui As New Ui, frm As BatchDeleteForm = Search("radUri", "20160131", "20160101")
            ' A start date after the end date is refused with this message, and no grid is shown.
            Assert.That(ui.Messages, Has.Some.EqualTo("伝票日付の指定が不正です"))
            Assert.That(Ui.Find(Of Control)(frm, "spd1").Visible, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub F16_SearchesASlipNumberRangeWhoseStartHasFewerDigits()
        Using ui As New Ui, frm As New BatchDeleteForm
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of RadioButton)(frm, "radUri").Checked = True
            ' As text, 9 sorts after 10, so a string comparison would treat this range as
            ' reversed. The test expects no message and a shown grid.
            Ui.Find(Of Control)(frm, "txtDenNoFr").Text = "9"
            Ui.Find(Of Control)(frm, "txtDenNoTo").Text = "10"
            Ui.Click(frm, "btnSearch")
            Ui.Wait(frm)
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Ui.Find(Of Control)(frm, "spd1").Visible, [Is].True)
        End Using
    End Sub

    ''' <summary>Presses F71's F-key for the month 2016/03 (closing day 31), answering every question with Yes.</summary>
    Private Shared Function F71(ByVal btn As String, ByVal ym As String) As List(Of String)
        Using ui As New Ui, frm As New FRM_F71_001
            ' Answer is set before Show and the click, so every question from then on gets Yes.
            ui.Answer = DialogResult.Yes
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of Control)(frm, "txtKessanYm").Text = ym
            Ui.Find(Of CheckBox)(frm, "chkKihonKeijo").Checked = True
            Ui.Click(frm, btn)
            Return ui.Messages
        End Using
    End Function

    ''' <summary>The operation period of 2016 and an order of customer T16K, 2 rental items with a basic fee of 500, shipped on 2016/03/22.</summary>
    Private Shared Sub Shipment()
        ' Seeded once, guarded on the C02 row. It adds the operation period, customer T16K with
        ' closing day 20, and a product type one above Sale_Mono. It also adds an order whose
        ' product line of 2 at 100 is marked shipped, a GYO_SYU_FL 1 line of 500, and the matching
        ' D08 shipment of 2.
        If Val("SELECT COUNT(*) FROM C02_HANB_NDO WHERE SETL_YMD = '20160331'") = "0" Then
            Sql("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) VALUES ('0016', '20160331', '20150401', '20160331')",
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, SIME_YMD1) VALUES ('0016', 'T16K', 'T16K', N'決算商事', N'決算', 1, 20)",
                "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_BNR) VALUES ('0016', 'K16', N'賃貸', " & (CInt(FKDef.genmHinSyuBnr.Sale_Mono) + 1) & ")",
                "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, START_YMD, TOKSK_CD, JIGYOU_CD) VALUES ('0016', 916021, '   916021', '20160322', '20160322', '20160322', 'T16K', '01')",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, LINE_NO, JMEI_SEQ, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, SYUKKA_FL) VALUES ('0016', 916021, 1, 1, 'H16K', N'足場板', 'K16', 2, 100, 1)",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, LINE_NO, JMEI_SEQ, GYO_SYU_FL, TANKA, KIN) VALUES ('0016', 916021, 1, 1, 1, 500, 500)",
                "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, TOKSK_CD, HIN_CD, HIN_SYU_CD, START_YMD, SYUKKA_SUR, TANKA) VALUES ('0016', 916021, 916021, 1, 'T16K', 'H16K', 'K16', '20160322', 2, 100)")
        End If
    End Sub

    <TearDown>
    Public Sub ReopenTheEntryDates()
        ' Monthly closing moves INP_MIN_YMD forward. Both the table and the global are reset,
        ' since the fixture does not log in again between tests.
        Sql("UPDATE C15_UNYO SET UNYO_VAL = '20000101' WHERE KAISYA_CD = '0016' AND UNYO_KEY = 'INP_MIN_YMD'")
        gunyINP_MIN_YMD = "20000101"
    End Sub

    <Test>
    Public Sub F71_MonthlyClosingMakesTheAdjustmentSlipsAndMovesTheEntryDates()
        Shipment()
        ' Closing with F5 should add two sales slips for T16K stamped with KESSAN_SETL_YMD. It
        ' should also move INP_MIN_YMD to the first day after the closed month.
        Dim msgs As List(Of String) = F71("btnF5", "201603")
        Assert.That(msgs, Has.Some.EqualTo("会社決算処理が終了しました。"), String.Join(",", msgs))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE KESSAN_SETL_YMD = '20160331' AND TOKSK_CD = 'T16K'"), [Is].EqualTo("2"))
        Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0016' AND UNYO_KEY = 'INP_MIN_YMD'"), [Is].EqualTo("20160401"))
    End Sub

    <Test>
    Public Sub F71_PromptNamesAnUnshippedOrderOfACustomerBilledThroughAnother()
        If Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'T16S'") = "0" Then
            ' T16S is billed through T16K, and its order line has no shipped flag.
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES ('0016', 'T16S', 'T16K', N'支店商事', N'支店', 1)")
        End If
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, START_YMD, TOKSK_CD, JIGYOU_CD) VALUES ('0016', 916022, '   916022', '20160310', '20160310', '20160310', 'T16S', '01')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, LINE_NO, JMEI_SEQ, HIN_NM1, SUR) VALUES ('0016', 916022, 1, 1, N'足場板', 1)")
        Try
            ' The prompt must name the ordering customer T16S, not its billing customer.
            Assert.That(F71("btnF5", "201603"), Has.Some.Contains("(得意先コード：T16S)"))
        Finally
            ' Removed in Finally so later closings never meet this unshipped order.
            Sql("DELETE FROM D06_JYU_HD WHERE JDATA_NO = 916022", "DELETE FROM D07_JYU_BD WHERE JDATA_NO = 916022")
        End Try
    End Sub

    <Test>
    Public Sub F71_ListWritesTheAdjustmentLinesWithoutClosing()
        Shipment()
        ' Sets the module's fields directly instead of going through the form: first the list path
        ' and the basic-fee flag, then the list is built.
        MDL_F71_001.m_ListPath = IO.Path.GetTempFileName()
        MDL_F71_001.m_chkKihonKeijo = True
        Dim msg As String = "", wrn As String = ""
        Assert.That(MDL_F71_001.KessanList_Make(msg), [Is].EqualTo(0), msg)
        ' m_ListOnly is set after KessanList_Make and before FncKessanSyori, so that run writes
        ' the lines without closing.
        MDL_F71_001.m_ListOnly = True
        ' The field belongs to a type looked up by name in the program's assembly. It is filled
        ' with a FRM_COM09_001 owned by a throwaway form before FncKessanSyori runs. A renamed
        ' type makes GetType return Nothing and this line throw.
        Dim main As Reflection.FieldInfo = GetType(FRM_F71_001).Assembly.GetType("MiteRio.MDL_Main").GetField("m_frmSyori")
        Using frm As New Form
            main.SetValue(Nothing, New FRM_COM09_001(frm, True, {"1", "2"}))
            Assert.That(MDL_F71_001.FncKessanSyori("20160331", msg, wrn), [Is].EqualTo(0), msg)
        End Using
        Dim lines As String() = IO.File.ReadAllLines(MDL_F71_001.m_ListPath)
        ' The file's second line is the column header starting with 受注No and a tab. Data lines
        ' follow, one holding the quoted order number 916021 and product H16K.
        Assert.That(lines(1), Does.StartWith("受注No" & vbTab))
        Assert.That(lines.Skip(2), Has.Some.StartsWith("""916021""").And.Contains("H16K"))
        ' INP_MIN_YMD still holds the reset value, so the list-only run closed nothing.
        Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0016' AND UNYO_KEY = 'INP_MIN_YMD'"), [Is].EqualTo("20000101"))
    End Sub

    <Test>
    Public Sub F71_DeleteRemovesTheMonthsClosingSlips()
        ' Adds a closing slip for the month with one line. F9 must remove every header with that
        ' KESSAN_SETL_YMD and the line under it.
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, KESSAN_SETL_YMD) VALUES ('0016', 916031, 916031, '20160331', 'T16K', '20160331')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, KIN) VALUES ('0016', 916031, 1, 1, 100)")
        Dim msgs As List(Of String) = F71("btnF9", "201603")
        Assert.That(msgs, Has.Some.EqualTo("終了しました。"), String.Join(",", msgs))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE KESSAN_SETL_YMD = '20160331'"), [Is].EqualTo("0"))
        Assert.That(Val("SELECT COUNT(*) FROM D12_URI_BD WHERE DATA_NO = 916031"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub F71_RefusesAYearOutsideTheOperationPeriod()
        ' The year asked for lies outside the operation period, and only the fixed tail of the
        ' message is compared.
        Assert.That(F71("btnF5", "201503"), Has.Some.EndsWith("の運用期間外のため、2015年の会社決算処理はできません"))
    End Sub
End Class
