Imports NUnit.Framework

''' <summary>The menu's その他 dialogs: company switch, terminal status, company data and test data deletion. Company 0005 is made and dropped here.</summary>
<TestFixture>
Public Class MenuDialogTests
    ''' <summary>
    ''' These are the tables that can hold company 0005's rows. Count0005 sums over them, and
    ''' DropCompany deletes from each of them.
    ''' </summary>
    Private Shared ReadOnly m_Tables() As String = {"M02_KAISYA", "M29_TANTO", "C12_PROGRAM", "C15_UNYO", "C14_ACTIVE_PG", "C16_OPERATION_LOG",
                                                    "D06_JYU_HD", "D11_URI_HD", "DR06_JYU_HD_LOG", "R31_SOUKO_HIN", "M32_TOKSK"}

    ''' <summary>Company 0005 as a copy of 0001's company, login user, program master (less D11) and running settings.</summary>
    Private Shared Sub MakeCompany(ByVal withUser As Boolean)
        ' Company 0005 gets 0001's program master, less D11, and 0001's running settings.
        Db.Sql("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM) VALUES ('0005', N'第二会社', N'第二')",
               "INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN) SELECT '0005', PG_ID, PG_NM, SIYO_KBN, KYOKA_KBN FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND PG_ID <> 'D11'",
               "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) SELECT '0005', PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001'")
        ' Without this user row, the company switch is expected to refuse 0005.
        If withUser Then Db.Sql("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, BUKA_CD, SIYO_KBN) VALUES ('0005', '0001', N'第二担当', '01', 1)")
    End Sub

    Private Shared Function Count0005() As Integer
        ' Val returns text, so each COUNT(*) goes through CInt before summing across m_Tables.
        Return m_Tables.Sum(Function(t) CInt(Val("SELECT COUNT(*) FROM " & t & " WHERE KAISYA_CD = '0005'")))
    End Function

    <TearDown>
    Public Sub DropCompany()
        ' After every test, pass or fail, the default login is restored and each listed table
        ' loses its 0005 rows.
        TestServer.Login()
        For Each t As String In m_Tables
            gcnnMain.RunSql("DELETE FROM " & t & " WHERE KAISYA_CD = '0005'")
        Next
    End Sub

    Private Shared Function Item(ByVal items As ToolStripItemCollection, ByVal text As String) As ToolStripMenuItem
        For Each t As ToolStripMenuItem In items.OfType(Of ToolStripMenuItem)
            If t.Text = text Then Return t
            ' Searches depth-first by Text, recursing into drop-downs. Separators and other
            ' non-menu items are skipped by OfType, and Nothing comes back when no item matches.
            If Item(t.DropDownItems, text) IsNot Nothing Then Return Item(t.DropDownItems, text)
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the menu item; act works the dialog of type T it opens and leaves it closed.</summary>
    Private Shared Sub OpenDialog(Of T As Form)(ByVal frm As Form, ByVal text As String, ByVal act As Action(Of T))
        ' The timer starts before the click, so the dialog can be worked from its Tick even if
        ' PerformClick does not return until the dialog closes.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If f IsNot Nothing AndAlso f.Visible Then
                                    ' The timer is disposed before act runs, so act runs once even
                                    ' while act's own dialogs pump messages.
                                    tm.Dispose()
                                    act(f)
                                    ' A dialog that act left open is closed here, so the click can
                                    ' return.
                                    If f.Visible Then f.Close()
                                End If
                            End Sub
        tm.Start()
        Item(frm.MainMenuStrip.Items, text).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub Choose(ByVal dlg As Form, ByVal kaisyaCd As String)
        Dim lst As ListBox = Ui.Find(Of ListBox)(dlg, "lstKaisya")
        ' Selects the first entry whose text starts with the code. No match gives FindIndex −1,
        ' which clears the selection.
        lst.SelectedIndex = lst.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString.StartsWith(kaisyaCd))
    End Sub

    Private Shared Function Launcher(ByVal parent As Control, ByVal pgId As String) As Control
        For Each c As Control In parent.Controls
            ' A launcher is a button whose Tag is the program id. Unlike MenuTests.Launcher, this
            ' version returns Nothing when none is found.
            If TypeOf c Is ButtonBase AndAlso CStr(c.Tag) = pgId Then Return c
            If Launcher(c, pgId) IsNot Nothing Then Return Launcher(c, pgId)
        Next
        Return Nothing
    End Function

    <Test>
    Public Sub KaisyaSet_SwitchesTheMenuAndTheNextProgramGetsThatCompany()
        MakeCompany(True)
        gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG") ' programs other tests left registered
        Using ui As New Ui, frm As New frmSysMenu
            frm.Show()
            Application.DoEvents()
            OpenDialog(Of frmKaisyaSet)(frm, "処理会社の切替(&K)", Sub(d)
                                                                 Choose(d, "0005")
                                                                 Ui.Click(d, "btnOk")
                                                             End Sub)
            ' The global company code, the caption's company and user names (from MakeCompany),
            ' and the hidden D11 launcher all reflect 0005.
            Assert.That(gstrKaiCd, [Is].EqualTo("0005"))
            Assert.That(frm.Text, Does.EndWith("第二会社　第二担当"))
            Assert.That(Launcher(frm, "D11").Visible, [Is].False, "0005 has no D11 in its program master")
            Ui.Click(Launcher(frm, "LU43"))
            Ui.Wait(frm, 60)
            ' A C14_ACTIVE_PG row for 0005 with a nonzero HWND shows LU43 started under that
            ' company. The process is killed before the asserts, so a failure does not leave it
            ' running.
            Dim hwnd As String = Val("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0005' AND PG_ID = 'LU43' AND HWND <> 0")
            WinApiTests.Kill("LU43")
            Assert.That(hwnd, [Is].Not.Empty, "FkHb_LU43.exe did not show its window as company 0005")
            Assert.That(ui.Messages, [Is].Empty)
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG")
        End Using
    End Sub

    <Test>
    Public Sub KaisyaSet_RefusesACompanyWithoutTheLoginUser()
        MakeCompany(False)
        gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG") ' programs other tests left registered
        Using ui As New Ui, frm As New frmSysMenu
            frm.Show()
            Application.DoEvents()
            Dim caption As String = frm.Text
            OpenDialog(Of frmKaisyaSet)(frm, "処理会社の切替(&K)", Sub(d)
                                                                 Choose(d, "0005")
                                                                 Ui.Click(d, "btnOk")
                                                             End Sub)
            ' Exactly one message is expected. The company code and caption must stay as they were
            ' before the dialog.
            Assert.That(ui.Messages.Single, Does.Contain("担当者マスタにありません"))
            Assert.That(gstrKaiCd, [Is].EqualTo("0001"))
            Assert.That(frm.Text, [Is].EqualTo(caption))
        End Using
    End Sub

    <Test>
    Public Sub TanmatuState_ListsTheProgramsOpenOnThisTerminal()
        Dim msg As String = ""
        Dim rows As New List(Of String)
        ' Registers D06 as open on this terminal with handle 1. Finally clears it even when an
        ' assert fails.
        Assert.That(FK01_UpdateActivePG("D06", New IntPtr(1), msg), [Is].EqualTo(0), msg)
        Try
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                OpenDialog(Of frmTanmatuState)(frm, "端末稼働状況表示(&T)",
                    Sub(d) rows.AddRange(Ui.Find(Of ListView)(d, "lvwState").Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))))
                Assert.That(ui.Messages, [Is].Empty)
            End Using
        Finally
            FK01_FncClear_PGID("D06", msg)
        End Try
        ' Each row joins terminal, terminal name, user, program and state with "|".
        Assert.That(rows, Has.Member(gstrTanmatu & "|" & gstrTanmatuName & "|0001 担当者|D06 受注入力|表示中"))
    End Sub

    <Test>
    Public Sub DelKaisyaData_RemovesTheChosenCompanysRowsAfterConfirmation()
        MakeCompany(True)
        Db.Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO) VALUES ('0005', 1)")
        Dim before As Integer = Count0005()
        ' 0001's program count is read first, to prove deleting 0005 leaves it untouched.
        Dim programs0001 As String = Val("SELECT COUNT(*) FROM C12_PROGRAM WHERE KAISYA_CD = '0001'")
        Dim listed As New List(Of String)
        Using ui As New Ui, frm As New frmSysMenu
            frm.Show()
            Application.DoEvents()
            OpenDialog(Of frmDelKaisyaData)(frm, "会社データ削除", Sub(d)
                                                                  listed.AddRange(Ui.Find(Of ListBox)(d, "lstKaisya").Items.Cast(Of Object).Select(Function(i) i.ToString))
                                                                  Choose(d, "0005")
                                                                  ' With No at the confirmation nothing may go. The
                                                                  ' Yes that follows deletes 0005's rows.
                                                                  ui.Answer = DialogResult.No
                                                                  Ui.Click(d, "btnDel")
                                                                  Assert.That(Count0005(), [Is].EqualTo(before), "refused at the confirmation")
                                                                  ui.Answer = DialogResult.Yes
                                                                  Ui.Click(d, "btnDel")
                                                              End Sub)
            Assert.That(ui.Messages.Last, [Is].EqualTo("削除しました。"))
        End Using
        ' listed is filled before the deletion, and must not offer 0001, the company being
        ' processed.
        Assert.That(listed, Has.None.StartsWith("0001"), "the processing company is not offered")
        Assert.That(Count0005(), [Is].EqualTo(0))
        Assert.That(Val("SELECT COUNT(*) FROM C12_PROGRAM WHERE KAISYA_CD = '0001'"), [Is].EqualTo(programs0001))
    End Sub

    <Test>
    Public Sub DelDenData_RemovesTheCompanysSlipsAndKeepsItsMasters()
        MakeCompany(True)
        ' The 0001 slip 990028 is a control row, and M32_TOKSK stands for a master that must
        ' survive.
        Db.Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO) VALUES ('0005', 1), ('0001', 990028)",
               "INSERT INTO D11_URI_HD (KAISYA_CD) VALUES ('0005')",
               "INSERT INTO DR06_JYU_HD_LOG (KAISYA_CD) VALUES ('0005')",
               "INSERT INTO R31_SOUKO_HIN (KAISYA_CD) VALUES ('0005')",
               "INSERT INTO M32_TOKSK (KAISYA_CD) VALUES ('0005')")
        Try
            Dim msg As String = ""
            ' 0005 is passed in the initialization arguments. The checks below expect 0005 to be
            ' the company whose slips are deleted.
            Assert.That(FK01.FK01_Initialize(False, msg, {"test", "0005", "0001"}), [Is].EqualTo(0), msg)
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                ' Yes is set before the dialog opens, because its delete asks for confirmation
                ' inside act.
                ui.Answer = DialogResult.Yes
                OpenDialog(Of frmDelDenData)(frm, "テストデータ削除", Sub(d) Ui.Click(d, "btnDel"))
                Assert.That(ui.Messages.Last, [Is].EqualTo("削除しました。"))
            End Using
            For Each t As String In {"D06_JYU_HD", "D11_URI_HD", "DR06_JYU_HD_LOG", "R31_SOUKO_HIN"}
                Assert.That(Val("SELECT COUNT(*) FROM " & t & " WHERE KAISYA_CD = '0005'"), [Is].EqualTo("0"), t)
            Next
            For Each t As String In {"M02_KAISYA", "M29_TANTO", "M32_TOKSK", "C12_PROGRAM", "C15_UNYO"}
                Assert.That(CInt(Val("SELECT COUNT(*) FROM " & t & " WHERE KAISYA_CD = '0005'")), [Is].GreaterThan(0), t)
            Next
            Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND JDATA_NO = 990028"), [Is].EqualTo("1"), "another company's slips stay")
        Finally
            ' Only the 0001 control slip is removed here. 0005's rows go in DropCompany.
            gcnnMain.RunSql("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND JDATA_NO = 990028")
        End Try
    End Sub
End Class
