Imports NUnit.Framework

''' <summary>F70's supplier-class change, C15's WebReport contract check and the account lookup, on the columns and table their SQL reads.</summary>
<TestFixture>
Public Class F70C15Tests
    ''' <summary>
    ''' Inserts class B39, a supplier S39 in that class and an LS10_SIHA row with it, then changes
    ''' B39 to C39 through F70 with target index 9. For each table, GROUP_CONCAT over codes B39 and
    ''' C39 must read exactly C39. A leftover B39 would add B39 to the list, and a duplicated row
    ''' would give C39,C39.
    ''' </summary>
    <Test>
    Public Sub F70_ChangesASupplierClassCodeAlsoInThePaymentClosingRows()
        TestServer.Login("F70")
        Sql("INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_NM) VALUES ('0001', 'B39', N'三九分類')",
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIRSK_BNR_CD) VALUES ('0001', 'S39', 'S39', N'三九工業', N'三九', 'B39')",
            "INSERT INTO LS10_SIHA (KAISYA_CD, SIHSK_CD, SIRSK_BNR_CD) VALUES ('0001', 'S39', 'B39')")
        Assert.That(F70LS10Tests.ChangeCode("B39", "C39", 9), Has.Some.Contains("変更しました")) ' 9: 仕入先分類コード
        For Each tb As String In {"M41_SIRSK_BNR", "M42_SIRSK", "LS10_SIHA"}
            Assert.That(Val("SELECT GROUP_CONCAT(SIRSK_BNR_CD) FROM " & tb & " WHERE SIRSK_BNR_CD IN ('B39', 'C39')"), [Is].EqualTo("C39"), tb)
        Next
    End Sub

    ''' <summary>Presses F5 on C15 and waits until it has saved and shown the settings again.</summary>
    Private Shared Sub F5(ByVal frm As Form)
        Ui.Press(frm, "btnF5")
        ' Waiting on bgWorkerHyoji lets the assertions after each F5 read the saved C15_UNYO value
        ' and the messages the save produced.
        D01Tests.Wait(frm, "bgWorkerHyoji")
    End Sub

    <Test>
    Public Sub C15_WebReportOnSavesOnlyWithTheContractInApplicationWRUsers()
        Using ui As New Ui, frm = Ui.Shown(Of FRM_C15_001)("C15")
            ui.Answer = DialogResult.Yes
            ' Index 1 is the choice that must end up stored as WR_OPTION 1. The server is given in
            ' SQL Server's host,port form, pointing at the local test server's port.
            Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboWEB_REPORT_OPTION").SelectedIndex = 1
            Ui.Find(Of Control)(frm, "txtWEB_REPORT_OP_KeiyakuId").Text = "K39"
            Ui.Find(Of Control)(frm, "txtWEB_REPORT_OP_ServerNm").Text = "127.0.0.1," & TestServer.Port
            Ui.Find(Of Control)(frm, "txtWEB_REPORT_OP_DBNm").Text = "WebReport"
            Ui.Find(Of Control)(frm, "txtWEB_REPORT_OP_DBUserNm").Text = "sa"
            F5(frm)
            ' With no ApplicationWRUsers row for K39, the save is refused and WR_OPTION stays 0.
            ' After the row is inserted, the same F5 must store 1.
            Assert.That(ui.Messages, Has.Some.EqualTo("WebReport側で指定された契約者ＩＤが登録されていません。"))
            Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'WR_OPTION'"), [Is].EqualTo("0"))
            ' The Finally block runs even when an assertion above fails. It sets the option back,
            ' saves, removes every ApplicationWRUsers row, blanks the four WR_ settings and logs
            ' in again, so the next test does not start with WR_OPTION at 1.
            Try
                Sql("INSERT INTO ApplicationWRUsers (KEIYAKU_ID, UserRole) VALUES ('K39', 1)")
                F5(frm)
                Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'WR_OPTION'"), [Is].EqualTo("1"), String.Join("|", ui.Messages))
            Finally
                Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboWEB_REPORT_OPTION").SelectedIndex = 0
                F5(frm)
                Sql("DELETE FROM ApplicationWRUsers", "UPDATE C15_UNYO SET UNYO_VAL = '' WHERE UNYO_KEY IN ('WR_KEIYAKU_ID', 'WR_SERVER_NAME', 'WR_DB_NAME', 'WR_DB_USER_NAME')")
                TestServer.Login()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Index 7 selects account codes. The name is expected in lblNm1 once the focus moves from the
    ''' old-code box to the new-code box, so ActiveControl is set before the code is typed and again
    ''' after it.
    ''' </summary>
    <Test>
    Public Sub F70_AnAccountCodeShowsItsName()
        TestServer.Login("F70")
        Sql("INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, KOZA_NM, SIYO_KBN) VALUES ('0001', 'K039', N'三九当座', 1)")
        Using ui As New Ui, frm As New FRM_F70_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboTaisyo").SelectedIndex = 7 ' 口座コード
            Dim cd As Control = Ui.Find(Of Control)(frm, "txtOldCd")
            frm.ActiveControl = cd
            cd.Text = "K039"
            frm.ActiveControl = Ui.Find(Of Control)(frm, "txtNewCd")
            Assert.That(Ui.Find(Of Label)(frm, "lblNm1").Text, [Is].EqualTo("三九当座"), String.Join("|", ui.Messages))
        End Using
    End Sub

    ''' <summary>
    ''' Index 14 selects site codes. GENBA_CD sits under a TOKSK_CD in M33_GENBA, so the customer
    ''' box is filled before the old and new site codes. Afterwards, the only site of T39G must be
    ''' 000040.
    ''' </summary>
    <Test>
    Public Sub F70_ChangesASiteCodeUnderItsCustomer()
        TestServer.Login("F70")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T39G', 'T39G', N'三九建設', N'三九')",
            "INSERT INTO M33_GENBA (KAISYA_CD, TOKSK_CD, GENBA_CD, GENBA_NM1) VALUES ('0001', 'T39G', '000039', N'三九現場')")
        Using ui As New Ui, frm As New FRM_F70_001
            ui.Answer = DialogResult.Yes
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboTaisyo").SelectedIndex = 14 ' 現場コード
            Ui.Find(Of RadioButton)(frm, "radConvHandInput").Checked = True
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T39G"
            Ui.Find(Of Control)(frm, "txtOldCd").Text = "000039"
            Ui.Find(Of Control)(frm, "txtNewCd").Text = "000040"
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, Has.Some.Contains("変更しました"), String.Join("|", ui.Messages))
        End Using
        Assert.That(Val("SELECT GENBA_CD FROM M33_GENBA WHERE TOKSK_CD = 'T39G'"), [Is].EqualTo("000040"))
    End Sub

    ''' <summary>
    ''' B3900 has five characters, one more than the four the message names; this test inserts no
    ''' rows.
    ''' </summary>
    <Test>
    Public Sub F70_RefusesATooLongProductCategoryCode()
        Assert.That(F70LS10Tests.ChangeCode("B39", "B3900", 10), Has.Some.Contains("4桁を超えています")) ' 10: 商品分類1
    End Sub
End Class
