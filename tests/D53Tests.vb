Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The return-inspection entry D53 through its own form.</summary>
<TestFixture>
Public Class D53Tests
    Private Shared Function Shown() As FRM_D53_001
        TestServer.Login("D53")
        Dim frm As New FRM_D53_001
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Types the text into the box and presses Enter in it.</summary>
    Private Shared Sub Enter(ByVal frm As Form, ByVal box As String, ByVal text As String)
        Dim txt As Control = Ui.Find(Of Control)(frm, box)
        txt.Text = text
        frm.GetType.GetMethod(box & "_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        Return Ui.Find(Of FpSpread)(frm, "spd1").Sheets(0)
    End Function

    Private Shared Function Txt(ByVal frm As Form, ByVal name As String) As String
        Return Ui.Find(Of Control)(frm, name).Text
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1) VALUES ('0001', 'D53C', N'五三建設')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_CD, TAN_CD, SIME_TYPE, KENSYU_YMD, LEASE_END_YMD, HENK_YMD) VALUES ('0001', 5301, 5301, 'D53C', N'五三建設', '', '0001', 2, '20251201', '20251130', '20251201'), ('0001', 5302, 5302, 'D53C', N'五三建設', '', '0001', 0, '20251202', '20251130', '20251202')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_SUR, ZENSON_SUR, SEIBI_SUMI_SUR, LEASE_END_YMD) VALUES ('0001', 5301, 1, 'H53', N'足場', 10, 2, 1, 4, '20251130')",
            "INSERT INTO D54_KENSYU_BD_SEIBI (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, KENSYU_LINE_NO, HIN_CD, SUR) VALUES ('0001', 5301, 1, 1, 'S53A', 2), ('0001', 5301, 1, 2, 'S53B', 1)")
    End Sub

    <Test>
    Public Sub D53_EditShowsSlip()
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
            Ui.Click(frm, "btnF8")
            Enter(frm, "txtKensyuNo", "5302")
            Ui.Click(frm, "btnDenMae")
            Assert.That(Txt(frm, "txtKensyuNo"), [Is].EqualTo("5301"))
            Assert.That(Sheet(frm).Cells(0, 2).Text, [Is].EqualTo("足場"))
            Ui.Click(frm, "btnDenAto")
            Assert.That(Txt(frm, "txtKensyuNo"), [Is].EqualTo("5302"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub D53_ReturnedQuantityLeavesServicedRest()
        Using ui As New Ui, frm As FRM_D53_001 = Shown()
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
    Public Sub D53_UnknownSlipOrCustomerIsRefused()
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
