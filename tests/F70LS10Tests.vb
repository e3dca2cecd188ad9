Imports NUnit.Framework

''' <summary>Code change F70 and payment closing LS10 through their own forms.</summary>
<TestFixture>
Public Class F70LS10Tests
    ''' <summary>Types the old and new code of the target (the customer by default) on F70 and presses F5, answering yes.</summary>
    Friend Shared Function ChangeCode(ByVal oldCd As String, ByVal newCd As String, Optional ByVal taisyo As Integer = 0) As List(Of String)
        ' Every call logs in as F70 and opens a new form, so tests can make several changes in a
        ' row. The target is the combo index: 0 by default, and 9 or 10 when F70C15Tests calls it.
        ' Hand input is chosen before the codes are typed, and the messages are returned from
        ' inside the Using, before the form and ui are disposed.
        TestServer.Login("F70")
        Using ui As New Ui, frm As New FRM_F70_001
            ui.Answer = DialogResult.Yes
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboTaisyo").SelectedIndex = taisyo
            Ui.Find(Of RadioButton)(frm, "radConvHandInput").Checked = True
            Ui.Find(Of Control)(frm, "txtOldCd").Text = oldCd
            Ui.Find(Of Control)(frm, "txtNewCd").Text = newCd
            Ui.Click(frm, "btnF5")
            Return ui.Messages
        End Using
    End Function

    ''' <summary>
    ''' The name must move with the code: T19B holds 十九商事 and no T19A row is left. The history form
    ''' is not shown, so the test fills cboTaisyo itself. Selecting its first, empty entry is
    ''' expected to list the change, read as the texts of subitems 1 and 2 run together.
    ''' </summary>
    <Test>
    Public Sub F70_ChangesACustomerCodeAndKeepsItsHistory()
        TestServer.Login("F70")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T19A', 'T19A', N'十九商事', N'十九')")
        Assert.That(ChangeCode("T19A", "T19B"), Has.Some.Contains("変更しました"))
        Assert.That(Val("SELECT TOKSK_NM1 FROM M32_TOKSK WHERE TOKSK_CD = 'T19B'"), [Is].EqualTo("十九商事"))
        Assert.That(Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'T19A'"), [Is].EqualTo("0"))
        Using frm As New FRM_F70_002
            Dim cbo As ComboBox = Ui.Find(Of ComboBox)(frm, "cboTaisyo")
            cbo.Items.AddRange({"", "得意先"})
            cbo.SelectedIndex = 0
            Assert.That(Ui.Find(Of ListView)(frm, "lvwRireki").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & i.SubItems(2).Text), Has.Some.EqualTo("得意先コードを[T19A]から[T19B]に変更十九商事"))
        End Using
    End Sub

    ''' <summary>
    ''' T19C is never inserted. The empty old code must give the first message and the equal codes
    ''' the second, whether or not the code exists.
    ''' </summary>
    <Test>
    Public Sub F70_RefusesAMissingOrSameCode()
        Assert.That(ChangeCode("", "T19C"), Has.Some.EqualTo("旧コードを入力してください"))
        Assert.That(ChangeCode("T19C", "T19C"), Has.Some.EqualTo("旧コードと新コードが同じです"))
    End Sub

    ''' <summary>
    ''' The first F5 has no date; the second has a date but no checked payee. Getting exactly these
    ''' two messages, in this order, means each press stopped at its own check.
    ''' </summary>
    <Test>
    Public Sub LS10_RefusesAMissingDateOrPayee()
        TestServer.Login("LS10")
        Using ui As New Ui, frm As New FRM_LS10_001
            frm.Show()
            Ui.Click(frm, "btnF5")
            Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].EqualTo({"今回締日を入力してください", "支払先を選択してください"}))
        End Using
    End Sub

    ''' <summary>
    ''' Checking the ListView item whose first column reads T19S picks the payee. After the run,
    ''' WLS10_SIHA_SIME_2 must hold a row for T19S with DATA_FL 1.
    ''' </summary>
    <Test>
    Public Sub LS10_RunsTheClosingForTheCheckedPayee()
        TestServer.Login("LS10")
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM) VALUES ('0001', 'T19S', 'T19S', N'十九工業', N'十九工')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('9', '19190119', 10)")
        Using ui As New Ui, frm As New FRM_LS10_001
            ui.Answer = DialogResult.Yes
            frm.Show()
            Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
            Ui.Find(Of ListView)(frm, "lvwSihsk").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "T19S").Checked = True
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, Has.Some.EqualTo("支払締切処理が終了しました"))
        End Using
        Assert.That(Val("SELECT SIHSK_CD FROM WLS10_SIHA_SIME_2 WHERE SIHSK_CD = 'T19S' AND DATA_FL = 1"), [Is].EqualTo("T19S"))
    End Sub

    ''' <summary>A posted purchase slip of supplier T19L in January 2026.</summary>
    Private Shared Sub Purchase()
        ' Both report tests reach this through Report, so the T19L check keeps these inserts from
        ' running twice in one database. The purchase line is quantity 1 at 1000, giving KIN 1000.
        ' The R21_SIRSHA row for the same slip 919001 also carries 1000, which the report tests
        ' look for next to T19L.
        If Val("SELECT COUNT(*) FROM M42_SIRSK WHERE SIRSK_CD = 'T19L'") <> "0" Then Exit Sub
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIRSK_SYUBETU) VALUES ('0001', 'T19L', 'T19L', N'元帳工業', N'元帳', '1')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, KAIK_FUGO) VALUES ('0001', '919', N'仕入', 1)",
            "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, KEIJO_FL) VALUES ('0001', 919001, 919001, '20260115', 'T19L', 'T19L', 1)",
            "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, DENKU_CD, KIN, SUR, TANKA) VALUES ('0001', 919001, 1, 1, '919', 1000, 1, 1000)",
            "INSERT INTO M64_SIHSK_ZAN (KAISYA_CD, SIHSK_CD, ST_KAZN_KIN) VALUES ('0001', 'T19L', 0)",
            "INSERT INTO R21_SIRSHA (KAISYA_CD, DATA_NO, DENKU_CD, DEN_YMD, SIRSK_CD, SIHSK_CD, KAIK_ZEIOFF, KEIJO_FL) VALUES ('0001', 919001, '110', '20260115', 'T19L', 'T19L', 1000, 1)")
        ' The R21_SIRSHA row refers to DENKU_CD 110, which is added only when no such row exists
        ' yet.
        If Val("SELECT COUNT(*) FROM C06_DENKU WHERE DENKU_CD = '110'") = "0" Then Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, KAIK_FUGO) VALUES ('0001', '110', N'仕入', 1)")
    End Sub

    ''' <summary>Runs the report from the given date to 2026/01/31 and returns the grid rows; msgs gets the messages.</summary>
    Private Shared Function Report(Of T As Form)(ByVal pgId As String, ByVal fr As String, ByRef msgs As List(Of String)) As List(Of String)
        ' Activator.CreateInstance(Of T) needs a public parameterless constructor on the form.
        ' msgs is set right after the search, before the grid is read. Each row comes back as its
        ' cell texts joined by |, so a row with cells T19L, 元帳 and 1000 becomes T19L|元帳|1000 and
        ' matches both Contains checks.
        TestServer.Login(pgId)
        Purchase()
        Using ui As New Ui, frm As T = Activator.CreateInstance(Of T)()
            frm.Show()
            Ui.Find(Of Control)(frm, "txtKikanFr").Text = fr
            Ui.Find(Of Control)(frm, "txtKikanTo").Text = "20260131"
            Ui.Click(frm, "btnSearch")
            msgs = ui.Messages
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
            Return Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text))).ToList
        End Using
    End Function

    <Test>
    Public Sub LS31_ListsTheSuppliersPurchases()
        Dim msgs As List(Of String) = Nothing
        Assert.That(Report(Of FRM_LS31_001)("LS31", "20260101", msgs), Has.Some.Contains("T19L").And.Contains("1000"), String.Join(",", msgs))
    End Sub

    <Test>
    Public Sub LS30_TotalsThePayeesBalance()
        Dim msgs As List(Of String) = Nothing
        Assert.That(Report(Of FRM_LS30_001)("LS30", "20260101", msgs), Has.Some.Contains("T19L").And.Contains("1000"), String.Join(",", msgs))
    End Sub

    ''' <summary>
    ''' An empty from-date still runs Purchase and the grid read. Each report must give the period
    ''' message and nothing else.
    ''' </summary>
    <Test>
    Public Sub LS31_LS30_RefuseAnEmptyPeriod()
        Dim msgs As List(Of String) = Nothing
        Report(Of FRM_LS31_001)("LS31", "", msgs)
        Assert.That(msgs, [Is].EqualTo({"期間を入力してください"}))
        Report(Of FRM_LS30_001)("LS30", "", msgs)
        Assert.That(msgs, [Is].EqualTo({"期間を入力してください"}))
    End Sub
End Class
