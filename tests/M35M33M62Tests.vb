Imports NUnit.Framework

''' <summary>The master screens M35, M33 and M62 through their own forms.</summary>
<TestFixture>
Public Class M35M33M62Tests
    ''' <summary>
    ''' Shared seed: customer T13, its site G13, and product type T13 with HIN_SYU_BNR 111 and
    ''' SIYO_KBN 1. The M62 update, M35 delete, Excel-data and M33 use-check tests all rely on these
    ''' codes.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T13', 'T13', N'一三商事', N'一三')",
            "INSERT INTO M33_GENBA (KAISYA_CD, TOKSK_CD, GENBA_CD, GENBA_NM1, GENBA_RM, SIYO_KBN) VALUES ('0001', 'T13', 'G13', N'一三現場', N'一三', 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR, JUNJO, SIYO_KBN, SEIQ_MEI_BNR_NO) VALUES ('0001', 'T13', N'一三種別', N'一三', 111, 1, 1, 0)")
    End Sub

    <Test>
    Public Sub M62_UpdateWritesTheChangedType()
        Using ui As New Ui, frm As FRM_M62_001 = Ui.Shown(Of FRM_M62_001)("M62")
            Dim sh = Ui.Sheet(frm, "spdMaster"), r As Integer = Ui.RowOf(sh, FRM_M62_001.enmCol.Cd, "T13")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            ' ShowEditor is non-public and is reached by reflection with the row and the Nm column
            ' as Integer. txtItiranNm is filled only after it has run on that cell.
            frm.GetType.GetMethod("ShowEditor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {r, CInt(FRM_M62_001.enmCol.Nm)})
            Ui.Find(Of Control)(frm, "txtItiranNm").Text = "一三改"
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT HIN_SYU_NM FROM M62_HIN_SYU WHERE HIN_SYU_CD = 'T13'"), [Is].EqualTo("一三改"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M62_RegisteredType091CanBeSaved()
        ' Type 091 is not inserted by this fixture. Finally writes its name back to 出荷 whether the
        ' assertions pass or throw, leaving the row as other tests expect.
        Try
            Using ui As New Ui, frm As FRM_M62_001 = Ui.Shown(Of FRM_M62_001)("M62")
                Dim sh = Ui.Sheet(frm, "spdMaster"), r As Integer = Ui.RowOf(sh, FRM_M62_001.enmCol.Cd, "091")
                Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
                Ui.Invoke(frm, "ShowEditor", r, CInt(FRM_M62_001.enmCol.Nm))
                Ui.Find(Of Control)(frm, "txtItiranNm").Text = "出荷改"
                Ui.Click(frm, "btnF5")
                Ui.Wait(frm)
                ' Filtered by KAISYA_CD as well, unlike the T13 query above.
                Assert.That(Val("SELECT HIN_SYU_NM FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = '091'"), [Is].EqualTo("出荷改"), String.Join("|", ui.Messages))
            End Using
        Finally
            Sql("UPDATE M62_HIN_SYU SET HIN_SYU_NM = '出荷' WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = '091'")
        End Try
    End Sub

    <Test>
    Public Sub M35_OpenPeriodOfAClosedCustomerCanBeDeleted()
        ' T35 has SEIQ_KAKUTEI_YMD set and an idle period whose IDLE_KIKAN_TO is empty. The test
        ' requires that period's DelBtn cell to stay unlocked.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SEIQ_KAKUTEI_YMD) VALUES ('0001', 'T35', 'T35', N'三五商事', N'三五', '20261130')",
            "INSERT INTO M33_GENBA (KAISYA_CD, TOKSK_CD, GENBA_CD, GENBA_NM1, GENBA_RM, SIYO_KBN) VALUES ('0001', 'T35', 'G35', N'三五現場', N'三五', 1)",
            "INSERT INTO M35_GENBA_IDLE_KIKAN (KAISYA_CD, TOKSK_CD, GENBA_CD, IDLE_KIKAN_FROM, IDLE_KIKAN_TO) VALUES ('0001', 'T35', 'G35', '20261201', '')")
        Using ui As New Ui, frm As FRM_M35_001 = Ui.Shown(Of FRM_M35_001)("M35")
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T35"
            Ui.Find(Of Control)(frm, "txtGenbaCd").Text = "G35"
            ' Customer and site codes are entered before btnKakutei, and only then is spdMeisai
            ' read.
            Ui.Click(frm, "btnKakutei")
            Ui.Wait(frm)
            ' The stored eight-digit IDLE_KIKAN_FROM is looked up in its slash-separated display
            ' form, so the lookup depends on the grid's date formatting.
            Dim sh = Ui.Sheet(frm, "spdMeisai"), r As Integer = Ui.RowOf(sh, FRM_M35_001.enmCol.IdleKikanFr, "2026/12/01")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            Assert.That(sh.Cells(r, FRM_M35_001.enmCol.DelBtn).Locked, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub M35_DisplayThenDeleteAnIdlePeriod()
        Sql("INSERT INTO M35_GENBA_IDLE_KIKAN (KAISYA_CD, TOKSK_CD, GENBA_CD, IDLE_KIKAN_FROM, IDLE_KIKAN_TO) VALUES ('0001', 'T13', 'G13', '20261201', '20261210')")
        Using ui As New Ui, frm As FRM_M35_001 = Ui.Shown(Of FRM_M35_001)("M35")
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T13"
            Ui.Find(Of Control)(frm, "txtGenbaCd").Text = "G13"
            Ui.Click(frm, "btnKakutei")
            Ui.Wait(frm)
            Dim sh = Ui.Sheet(frm, "spdMeisai"), r As Integer = Ui.RowOf(sh, FRM_M35_001.enmCol.IdleKikanFr, "2026/12/01")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            ' Both DelBtn and HenkoFlg are set before F5. The count covers every idle period of
            ' T13, so it reaches 0 only if this seeded period was the only one and was deleted.
            sh.Cells(r, FRM_M35_001.enmCol.DelBtn).Value = True
            sh.Cells(r, FRM_M35_001.enmCol.HenkoFlg).Value = 1
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M35_GENBA_IDLE_KIKAN WHERE TOKSK_CD = 'T13'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M62_ExcelDataNamesTheClasses()
        TestServer.Login("M62")
        Dim ds As New DataSet, msg As String = ""
        ' GetHinSyu with an empty condition and True returns 0 on success. Select(...)(0) throws
        ' if no T13 row came back.
        Assert.That(New CLS_M62_HinSyu(gcnnMain).GetHinSyu(ds, "", msg, True), [Is].EqualTo(0), msg)
        Dim row As DataRow = ds.Tables(0).Select("HIN_SYU_CD = 'T13'")(0)
        ' Traced from the seed, HIN_SYU_BNR 111 reads as 日極 and SIYO_KBN 1 as 使用する in the name
        ' columns.
        Assert.That(row("HIN_SYU_BNR_NM") & "|" & row("SIYO_KBN_NM"), [Is].EqualTo("日極|使用する"))
    End Sub

    <Test>
    Public Sub M33_HenkZanFindsASiteInUse()
        Sql("INSERT INTO D08_SYUKKA (KAISYA_CD, TOKSK_CD, GENBA_CD) VALUES ('0001', 'T13', 'G13')")
        TestServer.Login("M33")
        Dim cls As New CLS_M33_Genba(gcnnMain), msg As String = ""
        ' The D08_SYUKKA row just inserted makes T13/G13 return 15 with a message naming 出荷データ. An
        ' unused site code returns 0, and msg from that second call is not checked.
        Assert.That(cls.FncCheck_HenkZan("T13", "G13", msg), [Is].EqualTo(15))
        Assert.That(msg, Does.Contain("出荷データ"))
        Assert.That(cls.FncCheck_HenkZan("T13", "NONE", msg), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub M33_OneNewSiteCodeUnderTwoCustomersPassesTheListCheck()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, JIGYOU_CD, SIYO_KBN) VALUES ('0001', 'T331', N'三三一建設', N'三三一', '01', 1)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, JIGYOU_CD, SIYO_KBN) VALUES ('0001', 'T332', N'三三二建設', N'三三二', '01', 1)")
        Using ui As New Ui, frm As GenbaRegistrationForm = Ui.Shown(Of GenbaRegistrationForm)("M33")
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spdMaster")
            ' Rows 0 and 1 carry the same site code 000777 under T331 and T332, and row 2 stays
            ' blank. A return of 0 from FncErrCheckItiran means the list check accepts one code
            ' under two customers.
            sh.RowCount = 3
            For r As Integer = 0 To 1
                sh.Cells(r, 2).Text = If(r = 0, "T331", "T332")
                sh.Cells(r, 4).Text = "000777"
                sh.Cells(r, 5).Text = "七七七現場"
                sh.Cells(r, 7).Text = "七七七"
            Next
            Assert.That(Ui.Invoke(frm, "FncErrCheckItiran"), [Is].EqualTo(0), String.Join(";", ui.Messages))
        End Using
    End Sub
End Class
