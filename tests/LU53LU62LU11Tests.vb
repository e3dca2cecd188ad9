Imports NUnit.Framework

''' <summary>The reports LU53, LU62 and the billing list LU11 through their own forms.</summary>
<TestFixture>
Public Class LU53LU62LU11Tests
    ''' <summary>
    ''' Seeds customer T53, billed to itself, with one December 2026 sales slip (5301), slip type
    ''' Z53 and its billing row, and an other-company line (HW, amount 20).
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU53")
        Dim q As New List(Of String) From {
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, JIGYOU_CD, EIG_TNT_CD, OYA_FL, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN) VALUES ('0001', 'T53', 'T53', N'五三商事', N'五三', '01', '0001', 1, 1, 99, 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, JISYA_TASYA_FL) VALUES ('0001', 'H53', N'五三足場', 0), ('0001', 'HW', N'他社足場', 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 5301, '20261205', '20261231', 'T53', 'T53', 1)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL) VALUES ('0001', 'Z53', N'売上', '5', 1)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, IKKATUZEI) VALUES ('0001', 5301, 'Z53', '5', '20261299', 'T53', 'T53', 1, 3040, 304)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, KIN, ZEIOFF, GYO_SYU_FL) VALUES ('0001', 5301, 9, 'HW', N'他社足場', 'S0', 1, 20, 20, 20, 0)"}
        ' One line for each breakdown item (utiwake 0-5 and another), so each item's query has a row.
        For i As Integer = 0 To 6
            ' Creates seven product kinds, S0 to S6, each with a breakdown flag equal to its
            ' index, so every breakdown value from 0 to 6 has a product kind.
            q.Add(String.Format("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_UTIWAKE_FL) VALUES ('0001', 'S{0}', N'種{0}', {0})", i))
            ' Adds one line per kind to slip 5301; kind S0 is worth 3000 and every other kind is
            ' worth 10, so the 3,000 the reports must show is the S0 line.
            q.Add(String.Format("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, KIN, ZEIOFF, GYO_SYU_FL) VALUES ('0001', 5301, {0}, 'H53', N'五三足場', 'S{0}', 1, {1}, {1}, {1}, 0)", i, If(i = 0, 3000, 10)))
        Next
        ' Sends every collected statement in a single call.
        Sql(q.ToArray)
    End Sub

    ''' <summary>
    ''' Searches December 2026 for the single customer T53.
    ''' </summary>
    Private Shared Function LU53() As SalesBreakdownForm
        Dim frm As SalesBreakdownForm = Ui.Shown(Of SalesBreakdownForm)("LU53")
        Ui.Find(Of Control)(frm, "txtYm").Text = "202612"
        Ui.Find(Of Control)(frm, "txtTokskCdFr").Text = "T53" : Ui.Find(Of Control)(frm, "txtTokskCdTo").Text = "T53"
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub LU53_AggregatesTheBreakdownAndWritesTheWorkbook()
        Using ui As New Ui, frm As SalesBreakdownForm = LU53()
            Assert.That(ui.Messages, [Is].Empty)
            ' The workbook written by F11 must contain the customer code and the S0 amount, with
            ' its thousands separator.
            Assert.That(ui.Book(frm, "btnF11", "売上内訳表.xlsx"), Does.Contain("T53").And.Contains("3,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU53_PrintsFromItsTemplate()
        Using ui As New Ui, frm As SalesBreakdownForm = LU53()
            ' The printed row joins the code, the short name taken from the customer row, and the
            ' 3,000 amount.
            Assert.That(ui.Printed(frm, "売上内訳表"), Does.Contain("T53|五三|3,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU53_EmptyMonthGetsTheMessage()
        Using ui As New Ui, frm As SalesBreakdownForm = Ui.Shown(Of SalesBreakdownForm)("LU53")
            ' Clears the month so the search hits the required-month check before any query runs.
            Ui.Find(Of Control)(frm, "txtYm").Text = ""
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("対象月を指定してください"))
        End Using
    End Sub

    ''' <summary>
    ''' The period is passed in as parameters so the same helper serves both the normal case and the
    ''' reversed-period case.
    ''' </summary>
    Private Shared Function LU62(ByVal fr As Date, ByVal too As Date) As FRM_LU62_001
        Dim frm As FRM_LU62_001 = Ui.Shown(Of FRM_LU62_001)("LU62")
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanFr").Value = fr
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtKikanTo").Value = too
        Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T53"
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub LU62_AggregatesTheSalesAndWritesTheWorkbook()
        ' The period covers the whole of December, which includes slip 5301 dated 20261205.
        Using ui As New Ui, frm As FRM_LU62_001 = LU62(#12/1/2026#, #12/31/2026#)
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(ui.Book(frm, "btnF11", "予定金額確認表.xlsx"), Does.Contain("五三足場").And.Contains("3,000"))
        End Using
    End Sub

    <Test>
    Public Sub LU62_ReversedPeriodGetsTheMessage()
        ' The start and end are swapped, so the period check must refuse the search.
        Using ui As New Ui, frm As FRM_LU62_001 = LU62(#12/31/2026#, #12/1/2026#)
            Assert.That(ui.Messages, Has.Member("期間の範囲指定が不正です"))
        End Using
    End Sub

    ''' <summary>
    ''' Nothing leaves the closing date empty, which the last test uses to trigger the required-date
    ''' message.
    ''' </summary>
    Private Shared Function LU11(Optional ByVal sime As Date? = #12/31/2026#) As FRM_LU11_001
        Dim frm As FRM_LU11_001 = Ui.Shown(Of FRM_LU11_001)("LU11")
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtSimeDate").Value = sime
        Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "T53" : Ui.Find(Of Control)(frm, "txtSeqskCdTo").Text = "T53"
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub LU11_ListsTheBillingAndWritesTheWorkbook()
        Using ui As New Ui, frm As FRM_LU11_001 = LU11()
            Assert.That(ui.Messages, [Is].Empty)
            ' The first cell of the first body row holds the billing customer code, padded with
            ' spaces, so it is trimmed before the comparison.
            Assert.That(Ui.Sheet(frm, "spdBody").Cells(0, 0).Text.Trim, [Is].EqualTo("T53"))
            Assert.That(ui.Book(frm, "btnF11", "請求一覧表.xlsx"), Does.Contain("T53"))
        End Using
    End Sub

    <Test>
    Public Sub LU11_PrintsFromItsTemplate()
        Using ui As New Ui, frm As FRM_LU11_001 = LU11()
            ' The third argument puts the form's messages into the failure text, so a failed print
            ' shows why it failed.
            Assert.That(ui.Printed(frm, "請求一覧表"), Does.Contain("T53|五三商事"), String.Join(";", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU11_F6OpensTheBillingDetail()
        Using ui As New Ui, frm As FRM_LU11_001 = LU11()
            ' Selects the first row, since F6 opens the detail for the selected row; First below
            ' throws if the detail form did not open.
            Ui.Sheet(frm, "spdBody").AddSelection(0, 0, 1, 1)
            Ui.Click(frm, "btnF6")
            Dim dlg As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is FRM_FK26_SEIQ)
            Assert.That(ui.Messages, [Is].Empty)
            ' Closes the detail form so it does not stay in the open-forms list that later tests
            ' search.
            dlg.Close()
        End Using
    End Sub

    ''' <summary>T26 takes lump tax per site: tax slips of 100 and 200 on its two sites make its customer tax 300.</summary>
    <Test>
    Public Sub LU11_BillingDetailSumsThePerSiteTaxOnceIntoTheCustomer()
        ' T26 has sales of 1000 on site G1 and 2000 on site G2, then tax slips (type 991) of 100
        ' on G1 and 200 on G2. Its customer tax must come out as 300, and never as 400.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, JIGYOU_CD, EIG_TNT_CD, OYA_FL, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, TAX_PROC_FL, TAX_GENBA_BETU) VALUES ('0001', 'T26', 'T26', N'二六建設', '01', '0001', 1, 1, 99, 1, 1, 0, 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENBA_CD, KEIJO_FL) VALUES ('0001', 2601, '20261205', '20261299', 'T26', 'T26', 'G1', 1), ('0001', 2602, '20261205', '20261299', 'T26', 'T26', 'G2', 1), ('0001', 2603, '20261231', '20261299', 'T26', 'T26', 'G1', 1), ('0001', 2604, '20261231', '20261299', 'T26', 'T26', 'G2', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, IKKATUZEI) VALUES ('0001', 2601, 1, 1, 'Z53', 1000, 1000, 0), ('0001', 2602, 1, 1, 'Z53', 2000, 2000, 0), ('0001', 2603, 1, 1, '991', 100, 0, 100), ('0001', 2604, 1, 1, '991', 200, 0, 200)")
        Using ui As New Ui, frm As FRM_LU11_001 = Ui.Shown(Of FRM_LU11_001)("LU11")
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtSimeDate").Value = #12/31/2026#
            Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "T26" : Ui.Find(Of Control)(frm, "txtSeqskCdTo").Text = "T26"
            Ui.Click(frm, "btnSearch")
            Ui.Sheet(frm, "spdBody").AddSelection(0, 0, 1, 1)
            Ui.Click(frm, "btnF6")
            Dim dlg As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is FRM_FK26_SEIQ)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(dlg, "spd1")
            ' Collects column 18 of every detail row, where the tax notes appear.
            Dim notes As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 18).Text).ToList
            dlg.Close()
            ' If the assertion fails, the message shows every note and every form message.
            Assert.That(notes, Has.Member("(消費税　300)").And.No.Member("(消費税　400)"), String.Join("/", notes) & " " & String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU11_SettingsNarrowTheList()
        Using ui As New Ui, frm As FRM_LU11_001 = LU11()
            ' Sets the staff code to 9999, which no seeded customer has; the test depends on this
            ' setting still applying after the settings form is disposed.
            Using dlg As New FRM_LU11_002
                dlg.Show()
                Ui.Find(Of Control)(dlg, "txtTanCd").Text = "9999"
                Ui.Click(dlg, "btnOk")
            End Using
            Ui.Click(frm, "btnSearch")
            ' With the staff filter set, the same search that found T53 now returns no rows.
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LU11_GroupsByStaffWhoseNamesAreBothBlank()
        ' Two customers with different staff codes, X1 and X2, and no other staff data. Each must
        ' get its own sheet even though, as the test name says, both staff names are blank.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, JIGYOU_CD, EIG_TNT_CD, OYA_FL, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN) VALUES ('0001', 'T11A', 'T11A', N'一一甲', '01', 'X1', 1, 1, 99, 1, 1), ('0001', 'T11B', 'T11B', N'一一乙', '01', 'X2', 1, 1, 99, 1, 1)")
        Using ui As New Ui, frm As FRM_LU11_001 = Ui.Shown(Of FRM_LU11_001)("LU11")
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtSimeDate").Value = #12/31/2026#
            Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "T11A" : Ui.Find(Of Control)(frm, "txtSeqskCdTo").Text = "T11B"
            ' Index 1 selects the layout that splits the list into one sheet per staff member.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTyohyo").SelectedIndex = 1
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            ' The expected count is three: the template sheet plus one sheet each for X1 and X2.
            Assert.That(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdBody").Sheets.Count, [Is].EqualTo(3), "the template and one sheet per staff")
        End Using
    End Sub

    <Test>
    Public Sub LU11_EmptyClosingDateGetsTheMessage()
        ' Passing Nothing clears the closing date, so the search stops with the required-date
        ' message.
        Using ui As New Ui, frm As FRM_LU11_001 = LU11(Nothing)
            Assert.That(ui.Messages, Has.Member("締切日を入力してください"))
        End Using
    End Sub
End Class
