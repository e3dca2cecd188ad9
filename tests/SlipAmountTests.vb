Imports NUnit.Framework

''' <summary>Slip amounts, totals and printed fields of D01, D06, D31 and D17 on the shipped data.</summary>
<TestFixture>
Public Class SlipAmountTests
    <Test>
    Public Sub D01_SavedTotalIsTheTotalShown()
        TestServer.Login("D01")
        ' T33E uses tax processing DenSoto, cast to its integer value for the SQL text.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, TAX_PROC_FL) VALUES ('0001', 'T33E', N'三三見積', N'三三', 'T33E', 1, " & CInt(FKDef.genmTaxProcFl.DenSoto) & ")",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H33E', N'三三単管', '001', 'A2', 1)")
        Using ui As New Ui, frm As FRM_D01_001 = D01Tests.Shown()
            D01Tests.Customer(frm, "T33E")
            ' Two lines of H33E are entered: 10 at 500 and 20 at 120.
            D01Tests.Lines(frm, New Object() {0, "H33E", 10D, 500D}, New Object() {1, "H33E", 20D, 120D})
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            D01Tests.Wait(frm)
            Dim no As String = Val("SELECT MIT_NO FROM D01_MIT_HD WHERE TOKSK_CD = 'T33E'")
            ' Each line saves its own amount under slip category C10: 10 × 500 = 5000 and 20 × 120
            ' = 2400.
            Assert.That(Val("SELECT GROUP_CONCAT(DENKU_CD || ':' || HIN_CD || ':' || KIN || ':' || HAIT_KBN, ' ') FROM D02_MIT_BD WHERE HIN_CD <> '' AND MIT_NO = '" & no & "'"), [Is].EqualTo("C10:H33E:5000:2000 C10:H33E:2400:2000"), String.Join("|", ui.Messages))
            ' The header total of 8140 equals 7400 × 1.1. The label shown after reopening must
            ' carry the same figure.
            Assert.That(Val("SELECT CAST(TOTAL_KIN AS INT) FROM D01_MIT_HD WHERE TOKSK_CD = 'T33E'"), [Is].EqualTo("8140"), String.Join("|", ui.Messages))
            D01Tests.Open(frm, "btnF8", no)
            Assert.That(Ui.Find(Of Label)(frm, "lblGokeiKin").Text, [Is].EqualTo("8,140"), String.Join("|", ui.Messages))
            ' Re-entering 20 in row 1, column 8 and saving again must leave the total at 8140.
            D01Tests.Cell(frm, 1, 8, "txtEditorNum", 20D)
            Ui.Click(frm, "btnF5")
            D01Tests.Wait(frm)
            Assert.That(Val("SELECT CAST(TOTAL_KIN AS INT) FROM D01_MIT_HD WHERE TOKSK_CD = 'T33E'"), [Is].EqualTo("8140"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D06_TypedLineSavesItsAmountAndShowsTheTotal()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, TAX_PROC_FL, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T33J', N'三三受注', N'三三', 'T33J', 21, 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H33J', N'三三足場', '001', 'A2', 1)")
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            D06FormTests.NewOrder(frm, "T33J", "H33J", 15D, 500D)
            ' 15 × 500 = 7,500 must show in the line's amount cell and in the total label before
            ' saving. After saving, the body's KIN must be 7500.
            Assert.That(Ui.Sheet(frm, "spd1").Cells(1, 11).Text & "|" & Ui.Find(Of Label)(frm, "lblGokeiKin").Text, [Is].EqualTo("7,500|7,500"), String.Join("|", ui.Messages))
            D06FormTests.Key(frm, "btnF5")
            Assert.That(Val("SELECT CAST(B.KIN AS INT) FROM D06_JYU_HD AS H INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO WHERE H.TOKSK_CD = 'T33J'"), [Is].EqualTo("7500"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D31_TwoTypedLinesAreSavedWithTheirAmounts()
        ' HSIR_TNK_NUKI of 250 and 120 are the prices the expected amounts below rest on.
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, EIG_TNT_CD, SIME_YMD1, SIYO_KBN) VALUES ('0001', 'S33', N'三三資材', N'三三', 'S33', '0001', 99, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, TANI_NM, HSIR_TNK_NUKI, SIYO_KBN) VALUES ('0001', 'H33C', N'三三支柱', N'本', 250, 1), ('0001', 'H33D', N'三三床板', N'枚', 120, 1)")
        Using ui As New Ui, frm As FRM_D31_001 = InputTests.D31("S33")
            Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1")
            ' Product codes go in column 3 of rows 0 and 2, and quantities in column 5 of rows 1
            ' and 3.
            InputTests.TypeInCell(frm, spd, 0, 3, "H33C")
            InputTests.TypeInCell(frm, spd, 1, 5, "4")
            InputTests.TypeInCell(frm, spd, 2, 3, "H33D")
            InputTests.TypeInCell(frm, spd, 3, 5, "3")
            Ui.Click(frm, "btnF5")
            ' The expected amounts are 4 × 250 = 1000 and 3 × 120 = 360, both under slip category
            ' 110.
            Assert.That(Val("SELECT GROUP_CONCAT(B.DENKU_CD || ':' || B.HIN_CD || ':' || B.SUR || '/' || B.KIN, ' ') FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO WHERE H.SIRSK_CD = 'S33'"),
                        [Is].EqualTo("110:H33C:4/1000 110:H33D:3/360"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D17_CertificateShowsMaleForAMaleDriver()
        Using ui As New Ui
            ' The form opened with btnF7 is filled and saved through Update, and is then disposed.
            Using frm As CarRentalEntryForm = DL11D17Tests.D17("btnF7")
                Ui.Find(Of Control)(frm, "txtKariNm").Text = "三三借受"
                Ui.Find(Of Control)(frm, "txtUntenNm").Text = "三三運転"
                Ui.Find(Of Ctl_GcColorDate_NoFormat)(frm, "txtKasiKikanFrYmd").Value = #12/1/2026#
                Ui.Find(Of RadioButton)(frm, "radSex_Man").Checked = True
                DL11D17Tests.Update(frm)
            End Using
            ' Opening with btnF8 on the DATA_NO found by KARI_NAME must restore the male radio
            ' button. The certificate must then include 男 and not 女.
            Using frm As CarRentalEntryForm = DL11D17Tests.D17("btnF8", Val("SELECT DATA_NO FROM D17_CAR_RENT WHERE KARI_NAME = '三三借受'"))
                Assert.That(Ui.Find(Of RadioButton)(frm, "radSex_Man").Checked, [Is].True, String.Join("|", ui.Messages))
                Assert.That(LS31LU62D17Tests.Certificate(ui, frm), Has.Member("男").And.No.Member("女"))
            End Using
        End Using
    End Sub
End Class
