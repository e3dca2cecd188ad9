Imports NUnit.Framework

<TestFixture>
Public Class MenuTests
    Friend Shared Function Launcher(ByVal frm As Control, ByVal pgId As String) As Control
        ' First throws when no button carries the program id in its Tag.
        Return AllControls(frm).First(Function(c) TypeOf c Is ButtonBase AndAlso CStr(c.Tag) = pgId)
    End Function

    Private Shared Function MenuItem(ByVal items As ToolStripItemCollection, ByVal pgId As String) As ToolStripItem
        For Each t As ToolStripItem In items
            If CStr(t.Tag) = pgId Then Return t
            ' Recurses into drop-downs of menu items only, matching Tag rather than Text.
            If TypeOf t Is ToolStripMenuItem AndAlso MenuItem(CType(t, ToolStripMenuItem).DropDownItems, pgId) IsNot Nothing Then Return MenuItem(CType(t, ToolStripMenuItem).DropDownItems, pgId)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Yields every descendant depth-first, each parent before its children.
    ''' </summary>
    Private Shared Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d As Control In AllControls(c)
                Yield d
            Next
        Next
    End Function

    <Test>
    Public Sub Menu_ShowsWhatTheProgramMasterAndTheUsersRightsAllow()
        ' A KYOKA_KBN 0 row in M30_KENGEN for user 0001 and D11 is what hides D11. Finally removes
        ' it.
        Assert.That(gcnnMain.RunSql("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'D11', 0)"), [Is].EqualTo(Com01Err.Ok))
        Try
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                Assert.That(Launcher(frm, "D06").Visible, [Is].True)
                Assert.That(Launcher(frm, "D01S").Visible, [Is].False, "no row in C12_PROGRAM")
                Assert.That(Launcher(frm, "D11").Visible, [Is].False, "M30_KENGEN refuses")
                Assert.That(MenuItem(frm.MainMenuStrip.Items, "LU01").Available, [Is].True)
                Assert.That(MenuItem(frm.MainMenuStrip.Items, "LU14").Available, [Is].False)
                Assert.That(ui.Messages, [Is].Empty)
            End Using
        Finally
            gcnnMain.RunSql("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND PG_ID = 'D11'")
        End Try
    End Sub
    <Test>
    Public Sub Menu_TrimsTheOperationLogWhenItCloses()
        Dim msg As String = ""
        ' The retention setting is set to 3 and an operation-log row dated 2000 is added, so
        ' closing the menu should trim it. The log must then hold a 終了 row and no "x". The setting
        ' is reset to "0" afterwards.
        Assert.That(FK01_WriteUnyoInfo("", "", "LOGSAVE_MONTH", "3", msg), [Is].EqualTo(0), msg)
        Assert.That(gcnnMain.RunSql("INSERT INTO C16_OPERATION_LOG (OPE_DATE, TAN_CD, OPE_KBN, KAISYA_CD) VALUES ('2000/01/01 00:00:00', '0001', 'x', '0001')"), [Is].EqualTo(Com01Err.Ok))
        gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG") ' programs other tests left registered
        Using ui As New Ui, frm As New frmSysMenu
            frm.Show()
            frm.Close()
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter("SELECT OPE_KBN FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' ORDER BY OPE_DATE", ds), [Is].EqualTo(Com01Err.Ok))
        Assert.That(ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))), Has.No.Member("x").And.Member("終了"))
        FK01_WriteUnyoInfo("", "", "LOGSAVE_MONTH", "0", msg)
    End Sub
    <Test>
    Public Sub Menu_ButtonStartsTheProgramsExe()
        Using ui As New Ui, frm As New frmSysMenu
            frm.Show()
            Application.DoEvents()
            Ui.Click(Launcher(frm, "LU43"))
            Dim ds As New DataSet
            Ui.Wait(frm, 60) ' the menu's own worker uses the connection until the program has shown its window
            ' A row with a nonzero HWND means LU43 showed its window. It is killed before the
            ' asserts, so a failure does not leave it running.
            gcnnMain.ExecuteAdapter("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND PG_ID = 'LU43' AND HWND <> 0", ds)
            WinApiTests.Kill("LU43")
            Assert.That(ds.Tables(0).Rows.Count, [Is].EqualTo(1), "FkHb_LU43.exe did not show its window")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub Menu_MissingProgramGetsTheMenusMessage()
        ' D21 exists in the program master only during this test. Clicking its launcher must give
        ' exactly one message and leave the menu enabled.
        Assert.That(gcnnMain.RunSql("INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN) VALUES ('0001', 'D21', N'発注入力', 1, 127)"), [Is].EqualTo(Com01Err.Ok))
        Try
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                Ui.Click(Launcher(frm, "D21"))
                Assert.That(ui.Messages.Count, [Is].EqualTo(1))
                Assert.That(frm.Enabled, [Is].True)
            End Using
        Finally
            gcnnMain.RunSql("DELETE FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND PG_ID = 'D21'")
            ' The launch attempt may register D21 in C14_ACTIVE_PG, so that row is cleared too.
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND PG_ID = 'D21'")
        End Try
    End Sub
    <Test>
    Public Sub Menu_OperationLogThatCannotStartEndsTheProgressDisplay()
        Assert.That(gcnnMain.RunSql("INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN) VALUES ('0001', 'C16', N'操作ログ', 1, 127)"), [Is].EqualTo(Com01Err.Ok))
        Try
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                ' 操作ログ is looked up one level below the top menu items, by its text.
                frm.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(t) t.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(t) t.Text = "操作ログ").PerformClick()
                Application.DoEvents()
                Assert.That(ui.Messages.Count, [Is].EqualTo(1))
                ' After its one message, the menu's single Ani_ProgressRev must be hidden again.
                Assert.That(AllControls(frm).OfType(Of Ani_ProgressRev).Single().Visible, [Is].False)
            End Using
        Finally
            gcnnMain.RunSql("DELETE FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND PG_ID = 'C16'")
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND PG_ID = 'C16'")
        End Try
    End Sub
End Class
