Imports System.Reflection
Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>Inquiry and report jobs that ended empty or unjoined: MR32's code box, LU01's printed lines, LU19's amounts and LU53's double-click.</summary>
<TestFixture>
Public Class MR32LU01LU19LU53Tests
    ''' <summary>
    ''' Logs in as LU19 and seeds customer T30 with rep N30, plus the sales, billing,
    ''' collection-plan and receipt rows the four tests share. Slip 3001 has two lines: 3 × 1234 =
    ''' 3702 and 7 × 25 = 175. There are two collection plans: 5000 closed 20250228 and 800 closed
    ''' 20250331. One receipt of 3000 is dated 20250315.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU19")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, EIG_TNT_CD, OYA_FL, SIYO_KBN) VALUES ('0001', 'T30', 'T30', N'三〇商事', N'三〇', N'サンマル', '01', 'N30', 1, 1)",
            "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T30', N'三〇商事', 0, 0, 0, '0001', '2025-03-01 09:00:00')",
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD) VALUES ('0001', 'N30', N'三〇担当', N'三〇担当', '01')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, JISYA_TASYA_FL) VALUES ('0001', 'H30', N'三〇足場', 0)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL) VALUES ('0001', 'Z30', N'売上', '5', 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_UTIWAKE_FL) VALUES ('0001', 'S30', N'レンタル', 0)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL, GENKAKE_FL) VALUES ('0001', 3001, 3001, '20250305', '20250331', 'T30', 'T30', 1, 1)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF) VALUES ('0001', 3001, 'Z30', '5', '20250399', 'T30', 'T30', 1, 3700)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 3001, 1, 1, 'Z30', 'H30', N'三〇足場', 'S30', 0, 3, 1234, 3702, 3702), ('0001', 3001, 2, 2, 'Z30', 'H30', N'三〇足場', 'S30', 0, 7, 25, 175, 175)",
            "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, SEIQ_ZAN, KAISYU_KIN) VALUES ('0001', 'T30', 3001, '20250228', '20250310', 1, 5000, 5000), ('0001', 'T30', 3002, '20250331', '20250430', 2, 800, 800)",
            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, SEQSK_CD) VALUES ('0001', 3001, '20250315', 'T30')",
            "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN) VALUES ('0001', 3001, 1, '610', 3000)")
    End Sub

    ''' <summary>Raises a protected Control event method (OnKeyDown, OnMouseDoubleClick) as the key or mouse does.</summary>
    Friend Shared Sub Raise(ByVal ctl As Control, ByVal name As String, ByVal e As EventArgs)
        ' NonPublic plus Instance finds Control's protected On… method, and Invoke calls it on
        ' ctl, so a derived control's override runs. An unknown name leaves GetMethod returning
        ' Nothing and the call fails. DoEvents then handles what the event posted.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
        Application.DoEvents()
    End Sub

    Private Shared Function Lbl(ByVal frm As Form, ByVal name As String) As String
        Return Ui.Find(Of Control)(frm, name).Text
    End Function

    <Test>
    Public Sub MR32_EnterAndTheLookupsChoiceShowTheHistory()
        Using ui As New Ui, frm As FRM_MR32_001 = Ui.Shown(Of FRM_MR32_001)("MR32")
            Dim txt As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(frm, "txtCd")
            txt.Text = "T30"
            Raise(txt, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            ' The single seeded MR32_TOKSK_LOG row gives the padded counter "  1/  1". Its log
            ' kind must show as 新規.
            Assert.That(Lbl(frm, "lblCounter") & "|" & Lbl(frm, "lblLogFl"), [Is].EqualTo("  1/  1|新規"), String.Join("|", ui.Messages))
        End Using
        Using ui As New Ui, frm As FRM_MR32_001 = Ui.Shown(Of FRM_MR32_001)("MR32")
            Dim txt As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(frm, "txtCd")
            ' The lookup opens on the space key; 全検索 reads its list in the background, then the row is chosen with OK.
            Dim searched As Boolean = False
            ' The Tick handler runs on this thread each time the message loop is pumped while the
            ' space key's handler has the lookup open. Polling every 100 ms waits for the dialog
            ' to be visible and enabled.
            Using t As New Timer With {.Interval = 100, .Enabled = True}
                AddHandler t.Tick, Sub()
                                       Dim dlg As Form = Application.OpenForms.OfType(Of FRM_FK02_001).FirstOrDefault(Function(f) f.Visible AndAlso f.Enabled)
                                       If dlg Is Nothing Then Exit Sub
                                       ' The row is found by the code and name the list shows.
                                       Dim r As Integer = Ui.RowOf(Ui.Sheet(dlg), 0, "T30")
                                       If r >= 0 Then Assert.That(Ui.Sheet(dlg).Cells(r, 1).Text, [Is].Not.Empty)
                                       ' Full search F4 is clicked only once, guarded by searched.
                                       ' Later ticks just wait for the background read to list
                                       ' T30.
                                       If r < 0 AndAlso Not searched Then searched = True : Ui.Click(dlg, "btnSearchF4")
                                       If r < 0 Then Exit Sub
                                       ' The timer stops before the row is chosen, so no later
                                       ' tick clicks OK again.
                                       t.Stop()
                                       Ui.Sheet(dlg).SetActiveCell(r, 0)
                                       Ui.Click(dlg, "btnOk")
                                   End Sub
                Raise(txt, "OnKeyPress", New KeyPressEventArgs(" "c))
            End Using
            ' After OK the chosen code is in the box, and the history loads as it does on Enter.
            Assert.That(txt.Text & "|" & Lbl(frm, "lblCounter"), [Is].EqualTo("T30|  1/  1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU01_PrintedLinesHoldQuantityPriceAndAmount()
        Using ui As New Ui
            ' This test logs in as LU01, overriding the fixture's LU19 login.
            TestServer.Login("LU01")
            Using frm As New SalesDetailForm
                frm.Show()
                Application.DoEvents()
                Ui.Find(Of Control)(frm, "txtDenYmdFr").Text = "20250301"
                Ui.Find(Of Control)(frm, "txtDenYmdTo").Text = "20250331"
                Ui.Click(frm, "btnSearch")
                Dim printed As String = ui.Printed(frm, "売上明細表")
                ' Quantities, prices and amounts appear between "|" separators, with thousands
                ' grouping: 3 at 1,234 for 3,702, and 7 at 25 for 175.
                Assert.That(printed, Does.Contain("|3|").And.Contains("1,234").And.Contains("3,702").And.Contains("|7|").And.Contains("|25").And.Contains("|175|"), String.Join("|", ui.Messages))
            End Using
        End Using
    End Sub

    ''' <summary>The value under the header name in the customer's row of LU19's list.</summary>
    Private Shared Function Amount(ByVal frm As Form, ByVal col As String) As String
        Dim sh As SheetView = Ui.Sheet(frm, "spdList")
        ' First finds the column whose header text equals col, and throws if none matches.
        Dim c As Integer = Enumerable.Range(0, sh.ColumnCount).First(Function(i) sh.ColumnHeader.Cells(0, i).Text = col)
        ' The customer's row is found by T30 in the SEQSK_CD column. The cell goes through Decimal
        ' and the "0" format, so 5000.00 reads as 5000.
        Return Convert.ToDecimal(sh.Cells(Ui.RowOf(sh, Enumerable.Range(0, sh.ColumnCount).First(Function(i) sh.ColumnHeader.Cells(0, i).Text = "SEQSK_CD"), "T30"), c).Value).ToString("0")
    End Function

    <Test>
    Public Sub LU19_PlanHoldsScheduledAmountsAndResultHoldsReceipts()
        Using ui As New Ui, frm As FRM_LU19_001 = Ui.Shown(Of FRM_LU19_001)("LU19")
            Assert.That(frm.Text, [Is].EqualTo("担当者別回収予定表"))
            Ui.Find(Of TextBox)(frm, "txtYoteiTuki").Text = "202503"
            Ui.Find(Of TextBox)(frm, "txtTanCd").Text = "N30"
            Ui.Press(frm, "btnF5")
            ' Carried over: the plan closed in February, not the one closed in March.
            Assert.That(String.Join(",", {"ZEN", "NYU", "FURIKOMI", "GENKIN"}.Select(Function(c) Amount(frm, c))), [Is].EqualTo("5000,3000,5000,0"), String.Join("|", ui.Messages))
            Ui.Find(Of RadioButton)(frm, "radJisseki").Checked = True
            Ui.Press(frm, "btnF5")
            ' In result mode the remainder is the plan less the receipt: 5000 − 3000 = 2000. Plan
            ' 3002's 800 appears in neither view.
            Assert.That(String.Join(",", {"YOT", "FURI", "JISSEKI", "ZAN"}.Select(Function(c) Amount(frm, c))), [Is].EqualTo("5000,3000,3000,2000"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU53_DoubleClickStartsTheLedgerForTheRowsCustomer()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lu53exe")
        IO.Directory.CreateDirectory(dir)
        Dim exe As String = IO.Path.Combine(dir, "FkHb_LU31.exe"), args As String = IO.Path.Combine(dir, "args")
        ' The fake ledger FkHb_LU31.exe is a shell script that writes its arguments to args. chmod
        ' makes it runnable on this Unix-like host.
        IO.File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$@"" > " & args & vbLf)
        Process.Start("chmod", "+x " & exe).WaitForExit()
        ' Deleting args before the double click means a file found later comes from this run.
        IO.File.Delete(args)
        TestServer.Login("LU53")
        ' A ledger started by another fixture of the run and stopped there stays registered as shown.
        Sql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'LU31'")
        ' The menu's program directory is pointed at the fake script, so that is where the ledger
        ' is looked for.
        gstrExeDirNm = dir
        Using ui As New Ui, frm As New SalesBreakdownForm
            frm.Show()
            Ui.Wait(frm)
            Ui.Find(Of Control)(frm, "txtYm").Text = "2025年03月"
            Ui.Click(frm, "btnSearch")
            Dim spd As FpSpread = Ui.Find(Of FpSpread)(frm, "spdMain")
            ' The customer code sits in column 3 of spdMain.
            Dim r As Integer = Ui.RowOf(spd.ActiveSheet, 3, "T30")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            ' Takes the rectangle of column 4 in viewport 0,0, and the double click lands 2 pixels
            ' inside its corner.
            Dim rect As Drawing.Rectangle = spd.GetCellRectangle(0, 0, r, 4)
            Raise(spd, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, rect.X + 2, rect.Y + 2, 0))
            ' The script runs as a separate process, so the test polls up to 50 × 100 ms, about 5
            ' seconds, for args to appear.
            For i As Integer = 1 To 50
                If IO.File.Exists(args) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.That(IO.File.Exists(args), String.Join("|", ui.Messages))
            ' The arguments must carry T30 and the two date bounds between the 0 fields, in this
            ' order.
            Assert.That(IO.File.ReadAllText(args), Does.Contain(" 0 T30 20250301 20250399 0 "))
        End Using
    End Sub
End Class
