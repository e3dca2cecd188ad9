Imports NUnit.Framework

''' <summary>The tax figures of an order's typed lines in D06, and its header's total and line count that F16 lists.</summary>
<TestFixture>
Public Class D06TaxTests
    ''' <summary>A customer billed per slip and taxed per slip, a product at 10% and one rented by the day.</summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D06")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, TAX_PROC_FL, SIME_TYPE, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T38', N'三八受注', N'三八', 'T38', " & CInt(FKDef.genmTaxProcFl.DenSoto) & ", " & CInt(FKDef.genmSimeType.Tudo) & ", 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H38', N'三八単管', '001', 'A2', 1), ('0001', 'H38R', N'三八日極', '111', 'A2', 1)")
    End Sub

    ''' <summary>The order of 15 x 500 and 20 x 120, as the user types it.</summary>
    Private Shared Sub TwoLines(ByVal frm As Form)
        D06FormTests.NewOrder(frm, "T38", "H38", 15D, 500D)
        D06FormTests.Cell(frm, 2, 2, "txtEditorStr_Cd", "H38")
        D06FormTests.Cell(frm, 3, 4, "txtEditorNum", 20D)
        D06FormTests.Cell(frm, 3, 10, "txtEditorNum", 120D)
    End Sub

    <Test>
    Public Sub D06_TypedLinesSaveTheirAmountAsTaxableAndTheTaxAtTheirRate()
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            Dim last As String = Val("SELECT IFNULL(MAX(JDATA_NO), 0) FROM D06_JYU_HD WHERE TOKSK_CD = 'T38'")
            TwoLines(frm)
            Assert.That(Ui.Find(Of Label)(frm, "lblZeiOffSum").Text, [Is].EqualTo("9,900"), String.Join("|", ui.Messages))
            D06FormTests.Key(frm, "btnF5")
            Assert.That(Val("SELECT GROUP_CONCAT(CAST(ZEIOFF AS INT) || ':' || CAST(ZEI AS INT), ' ') FROM D07_JYU_BD WHERE HIN_CD = 'H38' AND JDATA_NO > " & last),
                        [Is].EqualTo("7500:750 2400:240"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D06_EditedOrderSavesItsTotalAndLineCountAndF16ListsIt()
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            TwoLines(frm)
            D06FormTests.Key(frm, "btnF11")
            Dim no As String = Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T38'")
            D06FormTests.Open(frm, "btnF8", no)
            D06FormTests.Cell(frm, 3, 4, "txtEditorNum", 30D)
            D06FormTests.Key(frm, "btnF5")
            Assert.That(Val("SELECT CAST(TOTAL_KIN AS INT) || '|' || LINE_CNT FROM D06_JYU_HD WHERE JDATA_NO = " & no), [Is].EqualTo("12210|2"), String.Join("|", ui.Messages))
        End Using
        TestServer.Login("F16")
        Dim today As String = Val("SELECT MAX(REPLACE(DEN_YMD, '/', '')) FROM D06_JYU_HD WHERE TOKSK_CD = 'T38'")
        Using ui As New Ui, frm As BatchDeleteForm = F16F71Tests.Search("radJyu", today, today)
            Assert.That(F16F71Tests.Rows(frm), Has.Some.Contains("T38").And.Contains("12,210"), String.Join("|", ui.Messages))
        End Using
    End Sub

    ''' <summary>A return date 5 days on from today's start gives the line 0 months and 5 days, and 2 x 5 days x 100.</summary>
    <Test>
    Public Sub D06_DailyRentalLineCountsItsDaysAsDays()
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            D06FormTests.NewOrder(frm, "T38", "H38R", 2D, 100D)
            D06FormTests.Cell(frm, 1, 6, "txtEditorYmd", Today.AddDays(4))
            Dim sh = Ui.Sheet(frm, "spd1")
            Assert.That(sh.Cells(0, 8).Text & "|" & sh.Cells(1, 8).Text & "|" & sh.Cells(1, 11).Text, [Is].EqualTo("0|5|1,000"), String.Join("|", ui.Messages))
        End Using
    End Sub
End Class
