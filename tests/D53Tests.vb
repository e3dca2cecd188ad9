Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The return-inspection entry D53 through its own form.</summary>
<TestFixture>
Public Class D53Tests
    ''' <summary>
    ''' Logs in as D53 before the form is built. It then shows the form and pumps messages once, so
    ''' the form's load-time handlers have run before a test touches any control.
    ''' </summary>
    Private Shared Function Shown() As FRM_D53_001
        TestServer.Login("D53")
        Dim frm As New FRM_D53_001
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Types the text into the box and presses Enter in it.</summary>
    Private Shared Sub Enter(ByVal frm As Form, ByVal box As String, ByVal text As String)
        ' The text is set directly. Then the form's private handler, named after the box plus
        ' "_KeyDown", is invoked by reflection with an Enter key. A box without such a handler
        ' makes GetMethod return Nothing, and the Invoke call then throws.
        Dim txt As Control = Ui.Find(Of Control)(frm, box)
        txt.Text = text
        frm.GetType.GetMethod(box & "_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        ' Every grid check in this fixture reads the first sheet of the spread named spd1.
        Return Ui.Find(Of FpSpread)(frm, "spd1").Sheets(0)
    End Function

    Private Shared Function Txt(ByVal frm As Form, ByVal name As String) As String
        Return Ui.Find(Of Control)(frm, name).Text
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        ' Seeds once for the whole fixture, so the tests share these rows. Slips 5301 and 5302 are
        ' opened, 5303 is rewritten by one test and 5304 is deleted by another. The counter for
        ' DEN_BNR_CD 'E' is set to 5309, so the add test expects its new slip to be 5310.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1) VALUES ('0001', 'D53C', N'五三建設')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_CD, TAN_CD, SIME_TYPE, KENSYU_YMD, LEASE_END_YMD, HENK_YMD) VALUES ('0001', 5301, 5301, 'D53C', N'五三建設', '', '0001', 2, '20251201', '20251130', '20251201'), ('0001', 5302, 5302, 'D53C', N'五三建設', '', '0001', 0, '20251202', '20251130', '20251202')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_SUR, ZENSON_SUR, SEIBI_SUMI_SUR, LEASE_END_YMD) VALUES ('0001', 5301, 1, 'H53', N'足場', 10, 2, 1, 4, '20251130')",
            "INSERT INTO D54_KENSYU_BD_SEIBI (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, KENSYU_LINE_NO, HIN_CD, SUR) VALUES ('0001', 5301, 1, 1, 'S53A', 2), ('0001', 5301, 1, 2, 'S53B', 1)",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_CD, TAN_CD, SOUKO_CD, KENSYU_YMD, LEASE_END_YMD, HENK_YMD) VALUES ('0001', 5303, 5303, 'D53C', N'五三建設', '', '0001', 'D53S', '20251203', '20251130', '20251203'), ('0001', 5304, 5304, 'D53C', N'五三建設', '', '0001', 'D53S', '20251204', '20251130', '20251204')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_HIN_CD, LEASE_END_YMD) VALUES ('0001', 5303, 1, 'H53', N'足場', 10, 'H53M', '20251130'), ('0001', 5303, 2, 'H53B', N'支柱', 5, '', '20251130'), ('0001', 5304, 1, 'H53', N'足場', 4, '', '20251130')",
            "INSERT INTO D54_KENSYU_BD_SEIBI (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, KENSYU_LINE_NO, HIN_CD, SUR) VALUES ('0001', 5303, 1, 1, 'S53A', 2), ('0001', 5303, 2, 1, 'S53A', 1), ('0001', 5304, 1, 1, 'S53A', 1)",
            "UPDATE C03_SAIBANOYA SET DATA_NO = 5309, DEN_NO = 5309 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = 'E'")
    End Sub

    <Test>
    Public Sub D53_EditShowsSlip()
        ' F8 puts the form in edit mode before the slip number is entered. The seeded SIME_TYPE of
        ' 2 is expected to show as 都度. The grid is expected to hold two rows for a slip that has
        ' one seeded line.
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5301")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Txt(frm, "txtTokskNm1"), [Is].EqualTo("五三建設"))
            Assert.That(Txt(frm, "txtKensyuYmd"), [Is].EqualTo("20251201"))
            Assert.That(Txt(frm, "cboSimeType"), [Is].EqualTo("都度"))
            Dim sh As SheetView = Sheet(frm)
            Assert.That(sh.RowCount, [Is].EqualTo(2))
            Assert.That(sh.Cells(0, 2).Text, [Is].EqualTo("足場"))
            Assert.That(CDec(sh.Cells(0, 10).Value), [Is].EqualTo(10D))
            Assert.That(CDec(sh.Cells(0, 18).Value), [Is].EqualTo(3D))
        End Using
    End Sub

    <Test>
    Public Sub D53_NewSlipFillsHeaderFromLogin()
        ' No function key is pressed, so the form stays in the mode it opens in. Enter in the
        ' empty site box is what fills the header: the customer name comes from the seeded M32
        ' row, the lease end is copied from the return date 20261205, and the person code 0001
        ' comes from the D53 login.
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Find(Of Control)(frm, "txtHenkYmd").Text = "20261205"
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "D53C"
            Enter(frm, "txtGenbaCd", "")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Txt(frm, "txtTokskNm1"), [Is].EqualTo("五三建設"))
            Assert.That(Txt(frm, "txtLeaseEndYmd"), [Is].EqualTo("20261205"))
            Assert.That(Txt(frm, "txtTanCd"), [Is].EqualTo("0001"))
            Assert.That(Txt(frm, "lblTanRm"), [Is].EqualTo("担当者"))
            Assert.That(Sheet(frm).RowCount, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub D53_DeleteModeShowsSlipReadOnly()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            ' The same slip 5301 is opened in F9 mode. Here the grid is expected to hold one row,
            ' against two in edit mode. The header panel must be disabled, so nothing can be
            ' changed before deleting.
            Ui.Click(frm, "btnF9")
            Enter(frm, "txtKensyuNo", "5301")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Sheet(frm).RowCount, [Is].EqualTo(1))
            Assert.That(Ui.Find(Of Panel)(frm, "pnlHd").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub D53_PrevNextMovesBetweenSlips()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            ' The Yes answer accepts each confirmation. Every recorded message must then carry the
            ' slip-move prompt. Moving back from 5302 lands on 5301, and its first line reads 足場.
            ' Moving forward returns to 5302.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5302")
            Ui.Click(frm, "btnDenMae")
            Assert.That(Txt(frm, "txtKensyuNo"), [Is].EqualTo("5301"))
            Assert.That(Sheet(frm).Cells(0, 2).Text, [Is].EqualTo("足場"))
            Ui.Click(frm, "btnDenAto")
            Assert.That(Txt(frm, "txtKensyuNo"), [Is].EqualTo("5302"))
            Assert.That(ui.Messages, Has.All.Contains("伝票を移動します"))
        End Using
    End Sub

    <Test>
    Public Sub D53_ReturnedQuantityLeavesServicedRest()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            ' The permission flag is set to Ari before the form opens. For each of columns 13 and
            ' 15, the form's own ShowEditor opens the cell, the value 3 is written, and Return is
            ' sent to FncItiranKeyDown. The expected 4 in column 16 is the seeded SUR of 10 less
            ' the two entries of 3.
            FK01.gunyKENSYU_SEIBI_SUMI_SUR = FKDef.genmKyokaKbn.Ari
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5301")
            Dim sh As SheetView = Sheet(frm)
            Dim key As Reflection.MethodInfo = frm.GetType.GetMethod("FncItiranKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each c As Integer In {13, 15}
                frm.GetType.GetMethod("ShowEditor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {0, c, False, False})
                sh.Cells(0, c).Value = 3D
                key.Invoke(frm, {Ui.Find(Of FpSpread)(frm, "spd1"), New KeyEventArgs(Keys.Return)})
            Next
            Assert.That(CDec(sh.Cells(0, 16).Value), [Is].EqualTo(4D))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub D53_NothingReturnedLeavesNoServicedRest()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            FK01.gunyKENSYU_SEIBI_SUMI_SUR = FKDef.genmKyokaKbn.Ari
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5301")
            Dim sh As SheetView = Sheet(frm)
            ' SUR is zeroed before anything is entered. Column 16 is then checked after each
            ' entry: it must stay 0 even though 2, and then a second 2, are entered against a
            ' quantity of 0.
            sh.Cells(0, 10).Value = 0D
            Dim key As Reflection.MethodInfo = frm.GetType.GetMethod("FncItiranKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each c As Integer In {13, 15}
                frm.GetType.GetMethod("ShowEditor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {0, c, False, False})
                sh.Cells(0, c).Value = 2D
                key.Invoke(frm, {Ui.Find(Of FpSpread)(frm, "spd1"), New KeyEventArgs(Keys.Return)})
                Assert.That(CDec(sh.Cells(0, 16).Value), [Is].EqualTo(0D), "column " & c)
            Next
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub D53_UpdateRewritesLinesAndDropsCheckedOnes()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Click(frm, "btnF8")
            ' Slip 5303 has two lines: sequence 1 carries MESSON_HIN_CD H53M, and sequence 2 has
            ' its own seibi row. The header date and the first line's quantity are edited, and the
            ' second line is ticked for deletion.
            Enter(frm, "txtKensyuNo", "5303")
            Ui.Find(Of Control)(frm, "txtKensyuYmd").Text = "20251215"
            Sheet(frm).Cells(0, 10).Value = 8D
            Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1")
            ' A real click is sent 3 pixels inside the top-left corner of row 1, column 0. The
            ' tick then goes through the spread's own click handling rather than a value written
            ' from code.
            InputTests.Click(spd, spd.GetCellRectangle(0, 0, 1, 0).Location + New Size(3, 3))
            Assert.That(Sheet(frm).Cells(1, 0).Value, [Is].True, "a click ticks the line's 削除")
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Val("SELECT KENSYU_YMD FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = 5303"), [Is].EqualTo("20251215"))
            Assert.That(CDec(Val("SELECT SUR FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 5303 AND KENSYU_MEI_SEQ = 1")), [Is].EqualTo(8D))
            Assert.That(Val("SELECT MESSON_HIN_CD FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 5303"), [Is].EqualTo("H53M"))
            Assert.That(Val("SELECT COUNT(*) FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 5303"), [Is].EqualTo("1"))
            Assert.That(Val("SELECT SUM(KENSYU_MEI_SEQ) FROM D54_KENSYU_BD_SEIBI WHERE KENSYU_DATA_NO = 5303"), [Is].EqualTo("1"))
        End Using
    End Sub

    <Test>
    Public Sub D53_DeleteRemovesSlip()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            ' Slip 5304 is used only here. The Yes answer confirms the deletion. The header, the
            ' body and the seibi rows for 5304 must all be gone.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF9")
            Enter(frm, "txtKensyuNo", "5304")
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, Has.All.Contains("伝票を削除します"))
            For Each t As String In {"D53_KENSYU_HD", "D54_KENSYU_BD", "D54_KENSYU_BD_SEIBI"}
                Assert.That(Val("SELECT COUNT(*) FROM " & t & " WHERE KENSYU_DATA_NO = 5304"), [Is].EqualTo("0"), t)
            Next
        End Using
    End Sub

    <Test>
    Public Sub D53_AddInsertsNumberedSlip()
        ' The header is filled the same way as in the header-fill test, then the inspection date
        ' and warehouse are added. The counter seeded at 5309 makes 5310 the expected value for
        ' both the data number and the slip number. The lease end follows the return date
        ' 20251205.
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Find(Of Control)(frm, "txtHenkYmd").Text = "20251205"
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "D53C"
            Enter(frm, "txtGenbaCd", "")
            Ui.Find(Of Control)(frm, "txtKensyuYmd").Text = "20251206"
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "D53S"
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Val("SELECT TOKSK_CD FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = 5310 AND KENSYU_NO = 5310"), [Is].EqualTo("D53C"))
            Assert.That(Val("SELECT LEASE_END_YMD FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = 5310"), [Is].EqualTo("20251205"))
        End Using
    End Sub

    <Test>
    Public Sub D53_SaveNeedsInspectionDateAndFreshSlip()
        ' Two saves are made on 5301. The first, with a blank inspection date, is refused. Before
        ' the second, CNTER is raised in the database, so it no longer matches the value the form
        ' loaded. The messages must be exactly these two, in this order, and the line count must
        ' still be 1.
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5301")
            Ui.Find(Of Control)(frm, "txtKensyuYmd").Text = ""
            Ui.Click(frm, "btnF5")
            Ui.Find(Of Control)(frm, "txtKensyuYmd").Text = "20251201"
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "D53S"
            Sql("UPDATE D53_KENSYU_HD SET CNTER = CNTER + 1 WHERE KENSYU_DATA_NO = 5301")
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].EqualTo({"検収日を入力して下さい。", "他の端末で更新または削除されています。"}))
            Assert.That(Val("SELECT COUNT(*) FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 5301"), [Is].EqualTo("1"))
        End Using
    End Sub

    <Test>
    Public Sub D53_UnknownSlipOrCustomerIsRefused()
        ' The unknown customer X53 leaves the grid empty, and the first message must mention the
        ' customer. In edit mode the unseeded slip 5399 must then give the no-data message.
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
            Ui.Find(Of Control)(frm, "txtHenkYmd").Text = "20261205"
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "X53"
            Enter(frm, "txtGenbaCd", "")
            Assert.That(Sheet(frm).RowCount, [Is].EqualTo(0))
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5399")
            Assert.That(ui.Messages, Has.Some.Contains("該当する検収データがありません"))
            Assert.That(ui.Messages(0), Does.Contain("得意先"))
        End Using
    End Sub
End Class
