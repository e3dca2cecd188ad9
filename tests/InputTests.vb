Imports System.Reflection
Imports NUnit.Framework

''' <summary>Typing, clicking and F-keys in the edit controls and grids, sent as the window messages Windows sends.</summary>
<TestFixture>
Public Class InputTests
    ''' <summary>
    ''' Win32 message numbers for key down, character, left button down and left button up.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100, WM_CHAR As Integer = &H102, WM_LBUTTONDOWN As Integer = &H201, WM_LBUTTONUP As Integer = &H202

    ''' <summary>One message through the message loop: the pre-processing first, then the window procedure.</summary>
    Private Shared Sub Send(ByVal ctl As Control, ByVal msg As Integer, ByVal w As Integer, Optional ByVal pt As Point = Nothing)
        ' lParam packs y into the high 16 bits and x into the low 16: point (5, 3) gives 3 << 16
        ' Or 5 = 196613, and with no point both parts are 0. When PreProcessMessage returns True,
        ' the control has handled the key itself and WndProc is skipped, as in the real loop.
        ' WndProc is protected, so it is reached by reflection, and Invoke dispatches to the
        ' control's override. DoEvents runs whatever the message posted before the next one is
        ' sent.
        Dim m As Message = Message.Create(ctl.Handle, msg, New IntPtr(w), New IntPtr(pt.Y << 16 Or pt.X))
        If Not ctl.PreProcessMessage(m) Then
            Dim args() As Object = {m}
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, args)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>A key pressed in the focused control.</summary>
    Friend Shared Sub Key(ByVal ctl As Control, ByVal k As Keys)
        ' Only WM_KEYDOWN is sent, with the Keys value as the virtual-key code (Keys.F5 is 116,
        ' VK_F5); no key-up or character message follows.
        Send(ctl, WM_KEYDOWN, k)
    End Sub

    ''' <summary>Characters typed into the focused control.</summary>
    Friend Shared Sub Type(ByVal ctl As Control, ByVal text As String)
        ' Sends one WM_CHAR per UTF-16 character, so L25T becomes four messages: 76, 50, 53 and
        ' 84. No key-down is sent, so KeyDown handlers do not see the text.
        For Each c As Char In text
            Send(ctl, WM_CHAR, AscW(c))
        Next
    End Sub

    ''' <summary>A left click at a point of the control.</summary>
    Friend Shared Sub Click(ByVal ctl As Control, ByVal pt As Point)
        ' wParam 1 is MK_LBUTTON, the button held during the down message. pt is in ctl's client
        ' coordinates.
        Send(ctl, WM_LBUTTONDOWN, 1, pt)
        Send(ctl, WM_LBUTTONUP, 0, pt)
    End Sub

    ''' <summary>
    ''' Calls Focus and then DoEvents so the control's enter and focus handlers have run before text
    ''' is sent to it; the result of Focus is not checked.
    ''' </summary>
    Friend Shared Function Focused(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Dim ctl As T = Ui.Find(Of T)(frm, name)
        ctl.Focus()
        Application.DoEvents()
        Return ctl
    End Function

    ''' <summary>The control that an InputMan box shows in its open drop-down.</summary>
    Private Shared Function DropDownContent(ByVal box As GrapeCity.Win.Editors.EditBase) As Control
        ' Reads EditBase's private field popup by reflection, so it depends on that field's name.
        ' The drop-down's first item hosts the list or calendar that the box shows.
        Dim popup = CType(GetType(GrapeCity.Win.Editors.EditBase).GetField("popup", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box), ToolStripDropDown)
        Return CType(popup.Items(0), ToolStripControlHost).Control
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        ' Runs once for the fixture. Customer L25T and sales slip 92510, with SIME_YMD 20260199,
        ' serve the LU10 tests. DENKU 510 is added only if missing, through INSERT … SELECT …
        ' WHERE NOT EXISTS. Estimate 82501, with MIT_NO padded to nine characters and the current
        ' gstrInpJigyou, is what DL01 finds. T25's two MR32_TOKSK_LOG rows (LOG_FL 0, then 3 a day
        ' later) are what MR32 pages through. Inspection 2557 has two lines, the second carrying
        ' MESSON fields, and is what D57 shows.
        TestServer.Login("LU10")
        Sql("INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY) VALUES ('0001', 'K25', N'現金', 1, 1, 1, 10)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SIME_TIME) VALUES ('0001', 'L25T', 'L25T', N'二五商事', N'二五', '0001', '01', 1, 1, 99, 'K25', '2025/12/31 00:00:00')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, SIME_YMD, GENKAKE_FL, KEIJO_FL, SIME_TYPE) VALUES ('0001', 92510, 92510, '20260115', 'L25T', 'L25T', '20260199', 1, 1, 0)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI) VALUES ('0001', 92510, 1, '510', 5000, 5000, 500)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '510')",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, GENBA_NM1, JIGYOU_CD, DENHA_FL, MIT_STATE) VALUES ('0001', 82501, '    82501', '20261201', 'L25T', N'二五商事', N'二五現場', '" & gstrInpJigyou & "', 0, 1)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MIT_NO, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, LOSS_FL) VALUES ('0001', 82501, '    82501', 1, 'H25P', N'支柱', 2, 150, 300, 0)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, NOUHIN_PRIN_FL) VALUES ('0001', 'H25P', N'支柱', 1)",
            "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T25', N'二五', 0, 0, 0, '0001', '2026-12-01 09:00:00')",
            "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T25', N'二五', 3, 0, 0, '0001', '2026-12-02 09:00:00')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_CD, KENSYU_YMD, LEASE_END_YMD, HENK_YMD) VALUES ('0001', 2557, 2557, 'T57', N'二五建設', 'G57', '20261201', '20261130', '20261201')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR) VALUES ('0001', 2557, 1, 'H25A', N'支柱', 4)",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_HIN_CD, MESSON_HIN_NM, MESSON_SUR, MESSON_TANKA) VALUES ('0001', 2557, 2, 'H25B', N'足場', 10, 'H25L', N'足場滅失', 2, 500)")
    End Sub

    <Test>
    Public Sub LU10_TypedClosingDateIsTakenAndF5FromAComboRunsTheClosing()
        TestServer.Login("LU10")
        Using ui As New Ui, frm As New FRM_LU10_001
            frm.Show()
            Application.DoEvents()
            ' SelectAll comes first so the typed digits replace the box's current date instead of
            ' being inserted into it; 20260131 must parse to 2026-01-31.
            Dim ymd = Focused(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtSimeYmd")
            ymd.SelectAll()
            Type(ymd, "20260131")
            Type(Focused(Of Control)(frm, "txtSeqskCd_Fr"), "L25T")
            Type(Focused(Of Control)(frm, "txtSeqskCd_To"), "L25T")
            Assert.That(ymd.Value, [Is].EqualTo(#1/31/2026#))
            Ui.Click(frm, "btnSearch")
            ' The customer range L25T to L25T must bring exactly one grid row.
            Assert.That(Ui.Sheet(frm, "spd1").RowCount, [Is].EqualTo(1), String.Join("/", ui.Messages))
            Dim cbo = Focused(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboJigyou")
            cbo.DroppedDown = True
            Dim list = CType(DropDownContent(cbo), ListBox)
            ' The list's first item is clicked 2 pixels inside its rectangle, using real
            ' button-down and button-up messages.
            Click(list, list.GetItemRectangle(0).Location + New Size(2, 2))
            Assert.That(cbo.DroppedDown, [Is].False)
            ' keyboard_capture is a private static field of Application, read by reflection. Null
            ' means nothing keeps the keyboard after the list closed, so the F5 sent below goes to
            ' the combo.
            Assert.That(GetType(Application).GetField("keyboard_capture", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), [Is].Null, "Mono's message loop hands the keys to the closed list")
            ui.Answer = DialogResult.Yes
            Key(cbo, Keys.F5)
            ' The closing is expected to set SEIQ_SIM_YMD to 20260199, which is the SIME_YMD of
            ' slip 92510, not the typed 20260131.
            Assert.That(Val("SELECT SEIQ_SIM_YMD FROM M32_TOKSK WHERE TOKSK_CD = 'L25T'"), [Is].EqualTo("20260199"), String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LU53_ATypedMonthIsTheMonthSearched()
        Using frm As SalesBreakdownForm = Ui.Shown(Of SalesBreakdownForm)("LU53")
            Dim ym = Focused(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtYm")
            ym.SelectAll()
            Type(ym, "202503")
            ' Six digits typed after SelectAll are expected to show as year and month, 2025年03月.
            Assert.That(ym.Text, [Is].EqualTo("2025年03月"))
        End Using
    End Sub

    <Test>
    Public Sub DL15_ADayClickedInTheCalendarIsTheDate()
        Using ui As New Ui, frm As FRM_DL15_001 = Ui.Shown(Of FRM_DL15_001)("DL15")
            Dim ymd = Focused(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtDenYmdFr")
            ymd.DroppedDown = True
            Dim cal = CType(DropDownContent(ymd), MonthCalendar)
            Dim day As Date = cal.SelectionStart.AddDays(1)
            ' Scans every pixel of the calendar with HitTest for the first point whose hit is a
            ' date equal to the day after the current selection, e.g. 2026-12-06 when 2026-12-05
            ' is selected. Clicking there must set that date and close the drop-down.
            Dim pt = (From x In Enumerable.Range(0, cal.Width) From y In Enumerable.Range(0, cal.Height)
                      Let h = cal.HitTest(x, y) Where h.HitArea = MonthCalendar.HitArea.Date AndAlso h.Time = day Select New Point(x, y)).First
            Click(cal, pt)
            Assert.That(ymd.Value, [Is].EqualTo(day))
            Assert.That(ymd.DroppedDown, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub M32_ASpaceTypedInTheNameIsSaved()
        TestServer.Login("M32")
        Using ui As New Ui, frm As New FRM_M32_001
            frm.Show()
            Ui.Wait(frm)
            Ui.Find(Of Control)(frm, "txtCd").Text = "S25"
            ' The name is typed character by character so the space arrives as WM_CHAR 32; the
            ' other boxes are filled through Text.
            Type(Focused(Of Control)(frm, "txtNm1"), "Customer One")
            Ui.Find(Of Control)(frm, "txtRm").Text = "S25"
            Ui.Find(Of Control)(frm, "txtEigTntCd").Text = "0001"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT TOKSK_NM1 FROM M32_TOKSK WHERE TOKSK_CD = 'S25'"), [Is].EqualTo("Customer One"), String.Join("|", ui.Messages))
        End Using
    End Sub
    <Test>
    Public Sub LU10_ReferenceOpensForAClickedRow()
        TestServer.Login("LU10")
        Using ui As New Ui, frm As New FRM_LU10_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of Control)(frm, "txtSimeYmd").Text = "20260131"
            Ui.Find(Of Control)(frm, "txtSeqskCd_Fr").Text = "L25T"
            Ui.Find(Of Control)(frm, "txtSeqskCd_To").Text = "L25T"
            Ui.Click(frm, "btnSearch")
            Ui.Click(frm, "btnNone")
            Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1")
            ' GetCellRectangle(0, 0, 0, 1) is row 0, column 1 in the first viewport. Clicking 3
            ' pixels inside it is what must enable btnSankou.
            Click(spd, spd.GetCellRectangle(0, 0, 0, 1).Location + New Size(3, 3))
            Assert.That(Ui.Find(Of Button)(frm, "btnSankou").Enabled, [Is].True)
            ui.CloseForms.Add("FRM_LU10_002")
            Ui.Click(frm, "btnSankou")
            Assert.That(ui.Messages, Has.Some.EqualTo("請求締切処理　参照"))
        End Using
    End Sub

    <Test>
    Public Sub MR32_HeaderNamesTheNewAndTheDeletedEntry()
        Using ui As New Ui, frm As FRM_MR32_001 = Ui.Shown(Of FRM_MR32_001)("MR32")
            Ui.Find(Of Ctl_GcCdBox)(frm, "txtCd").Text = "T25"
            Ui.Click(frm, "btnHyoji")
            Dim sh = Ui.Sheet(frm, "spd1")
            ' The last column-header row, column 2, names the entry shown: 削除内容 at first and 新規登録
            ' after btnPrev. T25 has two log rows, LOG_FL 0 on 12/01 and LOG_FL 3 on 12/02.
            Assert.That(sh.ColumnHeader.Cells(sh.ColumnHeader.RowCount - 1, 2).Text, [Is].EqualTo("削除内容"))
            Ui.Click(frm, "btnPrev")
            Assert.That(sh.ColumnHeader.Cells(sh.ColumnHeader.RowCount - 1, 2).Text, [Is].EqualTo("新規登録"))
        End Using
    End Sub

    <Test>
    Public Sub DL01_F10AfterASearchWithoutHitsGivesTheCodesMessage()
        Using ui As New Ui, frm As FRM_DL01_001 = Ui.Shown(Of FRM_DL01_001)("DL01")
            ' 82501 finds the one estimate, which btnAllChoose selects; 82599 finds nothing. F10
            ' after that second search must give the no-selection message and leave the form open,
            ' so the selection from the first search is expected not to count.
            For Each no As String In {"82501", "82599"}
                Ui.Find(Of Control)(frm, "txtMitNoFr").Text = no
                Ui.Find(Of Control)(frm, "txtMitNoTo").Text = no
                Ui.Click(frm, "btnSearch")
                Dim spd = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdBody")
                If no = "82501" Then
                    Assert.That(spd.ActiveSheet.RowCount, [Is].EqualTo(1), "rows")
                    Ui.Click(frm, "btnAllChoose")
                    Assert.That(spd.ActiveSheet.SelectionCount, [Is].EqualTo(1), "selected")
                End If
            Next
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Some.Contains("出力対象データが選択されていません"))
            Assert.That(frm.Visible, [Is].True)
        End Using
    End Sub
    ''' <summary>The control that has the focus, inside the form's containers: a grid's open cell editor.</summary>
    Friend Shared Function Focused(ByVal frm As Form) As Control
        ' Descends through ActiveControl while the control is a ContainerControl, such as a user
        ' control. A container with no active control gives Nothing, which ends the loop and is
        ' returned.
        Dim c As Control = frm.ActiveControl
        While TypeOf c Is ContainerControl
            c = CType(c, ContainerControl).ActiveControl
        End While
        Return c
    End Function

    ''' <summary>Clicks the grid's cell and types into the editor that opens over it, ending with Enter.</summary>
    Friend Shared Sub TypeInCell(ByVal frm As Form, ByVal spd As FarPoint.Win.Spread.FpSpread, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        Dim cell As Rectangle = spd.GetCellRectangle(0, 0, row, col)
        Click(spd, cell.Location + New Size(3, 3))
        Dim editor As Control = Focused(frm)
        ' The editor must be visible, and its top-left corner, converted from screen to grid
        ' coordinates, must lie inside the clicked cell. The text and the Enter key-down then go
        ' to the editor itself, not to the grid.
        Assert.That(editor.Visible AndAlso cell.Contains(spd.PointToClient(editor.PointToScreen(Point.Empty))), [Is].True, "the editor opens over the cell")
        Type(editor, text)
        Key(editor, Keys.Enter)
    End Sub

    ''' <summary>D31 shown, with the supplier typed and Enter pressed.</summary>
    Friend Shared Function D31(ByVal sirsk As String) As FRM_D31_001
        TestServer.Login("D31")
        Dim frm As New FRM_D31_001
        frm.Show()
        Application.DoEvents()
        ' The form is returned shown and not disposed, so the caller must close it.
        Dim sir = Focused(Of Control)(frm, "txtSirskCd")
        Type(sir, sirsk)
        Key(sir, Keys.Enter)
        Return frm
    End Function

    <Test>
    Public Sub D57_BothInspectionLinesComeIntoTheirColumns()
        TestServer.Login("D57")
        Using ui As New Ui, frm As New FRM_D57_001
            frm.Show()
            Application.DoEvents()
            Dim no = Focused(Of Control)(frm, "txtKensyuNo")
            Type(no, "2557")
            Key(no, Keys.Enter)
            Dim sh = Ui.Sheet(frm, "spd1")
            ' Reads columns 0, 3, 8, 2, 4 and 5 of every row, joining cells with | and rows with "
            ' / ". The two stored lines give three rows: H25A, H25B, and a third row with H25L in
            ' column 3, 滅失 in 2, 足場滅失 in 4 and MESSON_SUR 2 as 2.00 in 5. The second line's MESSON
            ' fields therefore appear on a row of their own.
            Assert.That(String.Join(" / ", Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", {0, 3, 8, 2, 4, 5}.Select(Function(c) sh.Cells(r, c).Text)))),
                        [Is].EqualTo("H25A|支柱|4.00||| / H25B|足場|10.00||| / False|H25L|0.00|滅失|足場滅失|2.00"))
        End Using
    End Sub
End Class
