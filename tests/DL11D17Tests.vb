Imports NUnit.Framework

''' <summary>The delivery invoice issue DL11 and the vehicle rental entry D17 through their own forms.</summary>
<TestFixture>
Public Class DL11D17Tests
    <OneTimeSetUp>
    Public Sub Data()
        ' Logs in as DL11. The current time, formatted, is stored as CHG_YMD. Two customers each
        ' get one slip: 901 on 20261201 and 902 on 20261202, each with one line of the same item.
        TestServer.Login("DL11")
        Dim chg As String = Now.ToString("yyyy/MM/dd HH:mm:ss")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, NHNSEQ_PRN_FL) VALUES ('0001', 'T09A', 'T09A', N'〇九商事', N'〇九', 1), ('0001', 'T09B', 'T09B', N'〇九建設', N'〇九建', 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, NOUHIN_PRIN_FL) VALUES ('0001', 'T09H', N'〇九足場', 1)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, SIME_TYPE, KEIZOKU_FL, CHG_YMD) VALUES ('0001', 901, 901, 901, '20261201', '20261201', 'T09A', N'〇九商事', N'〇九現場', 2, 0, '" & chg & "'), ('0001', 902, 902, 902, '20261202', '20261202', 'T09B', N'〇九建設', N'〇九二現場', 2, 0, '" & chg & "')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 901, 1, 1, 'T09H', N'〇九足場', 3, 1000, 3000, 3000), ('0001', 902, 1, 1, 'T09H', N'〇九足場', 2, 500, 1000, 1000)")
    End Sub

    Private Shared Function Searched(ByVal tokskCd As String) As FRM_DL11_001
        ' The delivery-date range covers both seeded slips. The customer code filters them, and an
        ' empty code leaves both in.
        Dim frm As FRM_DL11_001 = Ui.Shown(Of FRM_DL11_001)("DL11")
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmdFr").Text = "20261201"
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmdTo").Text = "20261231"
        Ui.Find(Of Control)(frm, "txtTokskCd").Text = tokskCd
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    <Test>
    Public Sub DL11_SearchListsTheCustomersSlips()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("T09A")
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh = Ui.Sheet(frm, "spdBody")
            Assert.That(sh.RowCount, [Is].EqualTo(1))
            ' Every column of the single row is scanned for the trimmed customer name, so the
            ' check does not depend on column position.
            Assert.That(Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim), Has.Member("〇九商事"))
        End Using
    End Sub

    <Test>
    Public Sub DL11_SelectNoneThenIssueGetsTheMessage()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("T09A")
            ' Every row is deselected, so F10 must answer with the no-selection message.
            Ui.Click(frm, "btnAllCancel")
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Some.StartsWith("出力対象データが選択されていません"))
        End Using
    End Sub

    <Test>
    Public Sub DL11_SelectAllThenCsvWritesEverySlip()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("")
            ' With no customer filter, the CSV must contain both quoted codes and the first
            ' customer's name.
            Assert.That(Ui.Csv(frm, "納品請求書.csv"), Does.Contain("""T09A""").And.Contains("""T09B""").And.Contains("〇九商事"))
        End Using
    End Sub

    <Test>
    Public Sub DL11_IssueOnThePrinterGetsNoMessage()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("T09A")
            ' With preview switched off, issuing to the printer must give no message.
            Ui.Find(Of CheckBox)(frm, "chkPreview").Checked = False
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub DL11_SettingsChoiceReachesTheIssueConditions()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("T09A")
            ' The settings dialog is built and shown on its own, not opened from the form. After
            ' OK, its choice must be readable in the module's shared m_Joken once the dialog has
            ' been disposed.
            Using dlg As New FRM_DL11_002
                dlg.Show()
                Ui.Find(Of CheckBox)(dlg, "chkSortTokskCd").Checked = True
                Ui.Click(dlg, "btnOk")
                Assert.That(dlg.DialogResult, [Is].EqualTo(DialogResult.OK))
            End Using
            Assert.That(MDL_DL11_001.m_Joken.SortTokskCd, [Is].True)
        End Using
    End Sub

    <Test>
    Public Sub DL11_ReversedDeliveryDatesGetTheMessage()
        Using ui As New Ui, frm As FRM_DL11_001 = Searched("T09A")
            ' The dates are swapped after a valid search, so the new search must give the range
            ' message.
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmdFr").Text = "20261231"
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmdTo").Text = "20261201"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, Has.Member("配達日の範囲指定が不正です"))
        End Using
    End Sub

    <Test>
    Public Sub DL11_OrderDateRangeListsTheSlipsOfThoseOrders()
        ' Skips the form and calls the module directly. An order header dated 20261120 is inserted
        ' for JDATA_NO 901. Initialize clears the shared conditions, then the business unit is
        ' blanked and a November order-date range is set. Only 901 is expected, since 902 has no
        ' order header in this fixture.
        TestServer.Login("DL11")
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, DEN_YMD) VALUES ('0001', 901, '20261120')")
        Dim msg As String = ""
        MDL_DL11_001.m_Joken.Initialize()
        MDL_DL11_001.m_Joken.JigyouCd = ""
        MDL_DL11_001.m_Joken.JyuYmdFr = "20261101"
        MDL_DL11_001.m_Joken.JyuYmdTo = "20261130"
        Assert.That(MDL_DL11_001.GetData_Denpyo(msg), [Is].EqualTo(FKDef.FK_SUCCESS_Normal), msg)
        Assert.That(MDL_DL11_001.m_dtDenpyo.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("DATA_NO"))), [Is].EqualTo({901}))
    End Sub

    ''' <summary>Opens D17 in the mode of the key (F7 add, F8 edit, F9 delete) and presses Enter on the slip number.</summary>
    Friend Shared Function D17(ByVal key As String, Optional ByVal dataNo As String = "") As CarRentalEntryForm
        ' Logs in, shows the form and clicks the mode key. On this single-line If, both statements
        ' after Then run only when a number is given. Modified is set by hand because setting Text
        ' from code leaves it False. The Enter handler is then invoked by reflection.
        TestServer.Login("D17")
        Dim frm As New CarRentalEntryForm
        frm.Show()
        Application.DoEvents()
        Ui.Click(frm, key)
        If dataNo <> "" Then Ui.Find(Of TextBoxBase)(frm, "txtDataNo").Text = dataNo : Ui.Find(Of TextBoxBase)(frm, "txtDataNo").Modified = True
        frm.GetType.GetMethod("txtDataNo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Ui.Find(Of Control)(frm, "txtDataNo"), New KeyEventArgs(Keys.Enter)})
        Return frm
    End Function

    Friend Shared Sub Update(ByVal frm As Form)
        Ui.Click(frm, "btnF5")
        ' F5 starts work on the form's background worker, which is read from a non-public
        ' property. The loop pumps messages until the worker finishes, so its completion handler
        ' can run on the UI thread. One more DoEvents handles anything that handler posted.
        Dim bgw = CType(frm.GetType.GetProperty("bgwKousin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), System.ComponentModel.BackgroundWorker)
        While bgw.IsBusy
            Application.DoEvents()
        End While
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Counts the rows the query returns; the tests compare against 1 for present and 0 for gone.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String) As Integer
        Dim ds As New DataSet
        gcnnMain.ExecuteAdapter(sql, ds)
        Return ds.Tables(0).Rows.Count
    End Function

    <Test>
    Public Sub D17_AddWritesTheRentalSlip()
        ' In add mode, the borrower, the driver and the start date are filled in, and Update waits
        ' for the save. The joined messages are the failure text.
        Using ui As New Ui, frm As CarRentalEntryForm = D17("btnF7")
            Ui.Find(Of Control)(frm, "txtKariNm").Text = "T09借受"
            Ui.Find(Of Control)(frm, "txtUntenNm").Text = "T09運転"
            Ui.Find(Of Ctl_GcColorDate_NoFormat)(frm, "txtKasiKikanFrYmd").Value = #12/1/2026#
            Update(frm)
            Assert.That(Rows("SELECT DATA_NO FROM D17_CAR_RENT WHERE KARI_NAME = 'T09借受'"), [Is].EqualTo(1), String.Join(";", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D17_EmptyBorrowerGetsTheMessage()
        ' F5 is pressed with no borrower entered, and the required-field message is expected after
        ' a single DoEvents, without waiting on the worker.
        Using ui As New Ui, frm As CarRentalEntryForm = D17("btnF7")
            Ui.Click(frm, "btnF5")
            Application.DoEvents()
            Assert.That(ui.Messages, Has.Member("借受人氏名(名称)を入力して下さい。"))
        End Using
    End Sub

    <Test>
    Public Sub D17_EditUpdatesTheRentalSlip()
        ' Row 90901 is inserted directly, and RunSql must return Ok. It is then opened in F8 mode,
        ' renamed and saved.
        Assert.That(gcnnMain.RunSql("INSERT INTO D17_CAR_RENT (KAISYA_CD, DATA_NO, KARI_NAME, UNTE_NAME, KASI_KIKAN_FROM_YMD) VALUES ('0001', 90901, N'T09修正前', N'T09運転', '20261201')"), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Using ui As New Ui, frm As CarRentalEntryForm = D17("btnF8", "90901")
            Ui.Find(Of Control)(frm, "txtKariNm").Text = "T09修正後"
            Update(frm)
            Assert.That(Rows("SELECT DATA_NO FROM D17_CAR_RENT WHERE DATA_NO = 90901 AND KARI_NAME = 'T09修正後'"), [Is].EqualTo(1), String.Join(";", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D17_DeleteRemovesTheRentalSlip()
        ' Row 90902 is seeded only for this test. The Yes answer confirms the deletion.
        Assert.That(gcnnMain.RunSql("INSERT INTO D17_CAR_RENT (KAISYA_CD, DATA_NO, KARI_NAME, UNTE_NAME, KASI_KIKAN_FROM_YMD) VALUES ('0001', 90902, N'T09削除', N'T09運転', '20261201')"), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Using ui As New Ui, frm As CarRentalEntryForm = D17("btnF9", "90902")
            ui.Answer = DialogResult.Yes
            Update(frm)
            Assert.That(Rows("SELECT DATA_NO FROM D17_CAR_RENT WHERE DATA_NO = 90902"), [Is].EqualTo(0), String.Join(";", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D17_UnknownSlipOpensTheSlipLookup()
        Using ui As New Ui
            ' Slip 90999 is not seeded. The lookup's title must appear in ui.Messages. The form is
            ' not in a Using block, so it is disposed explicitly.
            ui.CloseForms.Add("Form")
            Dim frm As CarRentalEntryForm = D17("btnF8", "90999")
            Assert.That(ui.Messages, Has.Member("自動車貸渡検索"))
            frm.Dispose()
        End Using
    End Sub
End Class
