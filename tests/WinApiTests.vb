Imports NUnit.Framework

''' <summary>The Windows API calls that the programs declare, through the native stand-ins in stubs/WinApi.</summary>
<TestFixture>
Public Class WinApiTests
    ''' <summary>
    ''' These tests use libX11 to check the real window stacking and input focus that other
    ''' programs' windows end up with. Windows opens the display and returns three handles: the
    ''' given window's parent, the topmost child of the root window, and the focused window. Kill
    ''' ends a program's processes and removes its C14_ACTIVE_PG row. Tests start other programs
    ''' from D01 or the menu, wait until those programs record a window handle in C14_ACTIVE_PG, and
    ''' always clean up in Finally. The LZ11 test restarts its form to check what it saved in its
    ''' ini file.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11" (ByVal d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef kids As IntPtr, ByRef n As Integer) As Integer
    Private Declare Function XGetInputFocus Lib "libX11" (ByVal d As IntPtr, ByRef w As IntPtr, ByRef revert As Integer) As Integer
    Private Declare Function XFree Lib "libX11" (ByVal p As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11" (ByVal d As IntPtr) As Integer

    ''' <summary>The X window that holds the window w, the top one of the root's windows, and the one with the input focus.</summary>
    Private Shared Function Windows(ByVal w As IntPtr) As IntPtr()
        ' IntPtr.Zero opens the display named by the environment.
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero), root, parent, kids, focus As IntPtr, n, revert As Integer
        ' Only the parent is used here; it is the window that sits among the root's children when
        ' the program's window is wrapped by another.
        XQueryTree(d, w, root, parent, kids, n)
        ' The child list that XQueryTree allocates is freed even though it is not used.
        XFree(kids)
        XQueryTree(d, XDefaultRootWindow(d), root, IntPtr.Zero, kids, n)
        ' XQueryTree lists the root's children from bottom to top, so the entry at n - 1 is the
        ' topmost one.
        Dim front As IntPtr = Runtime.InteropServices.Marshal.ReadIntPtr(kids, (n - 1) * IntPtr.Size)
        XFree(kids)
        XGetInputFocus(d, focus, revert)
        XCloseDisplay(d)
        Return {parent, front, focus}
    End Function

    ''' <summary>Ends the program's processes and takes its window out of C14_ACTIVE_PG.</summary>
    Friend Shared Sub Kill(ByVal pgId As String)
        ' Every running FkHb_ process for the program is ended; with none running, the loop does
        ' nothing.
        For Each p As Process In Process.GetProcessesByName("FkHb_" & pgId)
            p.Kill()
        Next
        ' The parameterised delete removes the program's window row, so a later check or launch
        ' does not find a stale handle.
        gcnnMain.RunSqlPrm("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = @PG_ID", 0, "@PG_ID", pgId)
    End Sub

    <Test>
    Public Sub D01_F3OnANewCustomerStartsM32AndTakesTheCustomerBackOnceItIsRegistered()
        Try
            Using ui As New Ui, frm As FRM_D01_001 = D01Tests.Shown()
                Ui.Click(frm, "btnF7")
                Ui.Find(Of Control)(frm, "txtTokskCd").Text = "N35"
                ' F3 on the unknown code N35 starts M32 as a separate program.
                D01Tests.Key(frm, "txtTokskCd", Keys.F3)
                Ui.Wait(frm, 60) ' its worker waits (Sleep) until FkHb_M32.exe has shown its window
                ' Exactly one M32 row with a non-zero handle shows that the program started and
                ' recorded its window.
                Assert.That(Val("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE PG_ID = 'M32' AND HWND <> 0"), [Is].EqualTo("1"), String.Join("|", ui.Messages))
                ' The customer is registered through M32's own form, so D01 must read it back from
                ' the table.
                M32Tests.Register(ui, "N35", "三五商事", "三五")
                ' M32 is closed before D01 looks the code up again.
                Kill("M32")
                ' The D01 session is restored before the form queries again.
                TestServer.Login("D01")
                CType(Ui.Find(Of Control)(frm, "txtTokskCd"), GrapeCity.Win.Editors.EditBase).Modified = True ' after M32 is closed, Enter on the code
                D01Tests.Key(frm, "txtTokskCd", Keys.Enter)
                ' The name shown is the one just registered in M32.
                Assert.That(Ui.Find(Of Control)(frm, "txtTokskNm1").Text, [Is].EqualTo("三五商事"))
                Assert.That(ui.Messages, [Is].Empty)
            End Using
        Finally
            ' The cleanup runs even when an assertion fails, and it is harmless when nothing is
            ' running.
            Kill("M32")
            TestServer.Login()
        End Try
    End Sub

    <Test>
    Public Sub LZ11_KeepsItsWindowSizeAndDetailSettingsAcrossARestart()
        ' The program keeps its settings in an ini file next to the executable.
        Dim ini As String = IO.Path.Combine(gstrExeDirNm, "FkHb_LZ11.ini")
        Try
            TestServer.Login("LZ11")
            Using ui As New Ui, frm As New FRM_LZ11_001
                frm.Show()
                Application.DoEvents()
                frm.Size = New Size(1000, 700)
                UsableScreenTests.Settings(frm, "FRM_LZ11_002", Sub(d)
                                                               Ui.Find(Of CheckBox)(d, "chkJogai_Hassei0").Checked = True
                                                               Ui.Find(Of CheckBox)(d, "chkSoukoKbn_Azukari").Checked = False
                                                           End Sub)
                ' Closing the form is what happens before the second instance is expected to find
                ' the size and settings.
                frm.Close()
            End Using
            Using ui As New Ui, frm As New FRM_LZ11_001
                frm.Show()
                Application.DoEvents()
                ' A new instance must come back at the size set before closing.
                Assert.That(frm.Size, [Is].EqualTo(New Size(1000, 700)))
                Assert.That(UsableScreenTests.Joken(frm, "MDL_LZ11_Main", "Jogai_Hassei0"), [Is].True)
                Assert.That(UsableScreenTests.Joken(frm, "MDL_LZ11_Main", "SoukoKbn_Azukari"), [Is].False)
            End Using
            ' The checked box is written as 1, and the width is written as GamenWidth.
            Assert.That(IO.File.ReadAllText(ini), Does.Contain("Jogai_Hassei0=1").And.Contains("GamenWidth=1000"))
        Finally
            ' The ini is removed so later runs start from the defaults.
            IO.File.Delete(ini)
            TestServer.Login()
        End Try
    End Sub

    <Test>
    Public Sub Menu_ButtonOfAProgramAlreadyShownBringsItsWindowToTheFront()
        Try
            Using ui As New Ui, frm As New frmSysMenu
                frm.Show()
                Application.DoEvents()
                Ui.Click(MenuTests.Launcher(frm, "LU43"))
                Ui.Wait(frm, 60) ' the menu's worker waits until FkHb_LU43.exe has shown its window
                ' The launched program's window handle is read from the row it recorded.
                Dim hwnd As New IntPtr(CLng(Val("SELECT HWND FROM C14_ACTIVE_PG WHERE PG_ID = 'LU43' AND HWND <> 0")))
                frm.BringToFront()
                Application.DoEvents()
                Dim w As IntPtr() = Windows(hwnd)
                ' With the menu brought forward, the topmost root child must not be LU43's window.
                Assert.That(w(1), [Is].Not.EqualTo(w(0)), "the menu is in front")
                ' A second click on the same launcher should activate the running program instead
                ' of starting another.
                Ui.Click(MenuTests.Launcher(frm, "LU43"))
                Ui.Wait(frm, 60)
                w = Windows(hwnd)
                ' Both the topmost root child and the input focus must now be LU43's window.
                Assert.That({w(1), w(2)}, [Is].EqualTo({w(0), w(0)}), String.Join("|", ui.Messages))
                Assert.That(ui.Messages, [Is].Empty)
            End Using
        Finally
            Kill("LU43")
        End Try
    End Sub
End Class
