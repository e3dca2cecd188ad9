Imports System.Reflection
Imports NUnit.Framework

''' <summary>
''' Screens that could not be used: C15, M21 and M62 disabled while loading, C01, F02, C22 and LS10
''' fields behind the base form's panels, C22's file choice, DR21, DR31 and DR41's titles and headers,
''' and the LG05, LZ11 and LZ16 settings dialogs.
''' </summary>
<TestFixture>
Public Class UsableScreenTests
    ''' <summary>
    ''' These tests check that screens become enabled after loading, that their fields are the
    ''' control a click actually reaches, and that their keys and settings dialogs save what they
    ''' show. Data seeds a setting row, a warehouse, a product and an order header once for the
    ''' fixture. TakesInput pumps a form with Application.Run and polls it on a timer. OnTop
    ''' hit-tests from the form down to the control. Edit drives a spread cell through the form's
    ''' private editor methods. Settings and Joken are Friend so that WinApiTests can reuse them to
    ''' open a settings dialog and read a program's m_Joken conditions. Tests that log in as a
    ''' program log in again with no id at the end.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("C15")
        ' The row is deleted first so that the insert leaves exactly one KESSAN_MD row for company
        ' 9999.
        Sql("DELETE FROM C15_UNYO WHERE KAISYA_CD = '9999' AND UNYO_KEY = 'KESSAN_MD'",
            "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK) VALUES ('9999', '', '', 'KESSAN_MD', 'KESSAN_MD', 'KESSAN_MD', '0399', '1', '1')",
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM) VALUES ('0001', 'F27', N'二七倉庫')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, ZAIKO_YOUHI, TANPIN_FL, SIYO_KBN) VALUES ('0001', 'F27H', N'二七足場', 1, 0, 1)",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD) VALUES ('0001', 2701, 'H2701', '20261201')")
    End Sub

    ''' <summary>
    ''' Runs the form as its program does and tells whether, within 20 seconds, the form has enabled
    ''' itself again and its window takes input (the window system's own enabled state).
    ''' </summary>
    Private Shared Function TakesInput(ByVal frm As Form) As String
        ' XplatUI is looked up by name inside the Windows Forms assembly; its IsEnabled reads the
        ' window system's enabled flag for a handle, which can disagree with Control.Enabled.
        Dim isEnabled As MethodInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("IsEnabled", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
        ' Polling stops succeeding after 20 seconds from now.
        Dim ok As Boolean, until As Date = Now.AddSeconds(20)
        Using ui As New Ui, t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' Both the managed flag and the native window flag must be
                                   ' true; reading Handle here is safe because the form is
                                   ' running.
                                   ok = frm.Enabled AndAlso CBool(isEnabled.Invoke(Nothing, {frm.Handle}))
                                   ' While the form is not ready and time remains, the tick just
                                   ' waits for the next one.
                                   If Not ok AndAlso Now < until Then Return
                                   ' The timer stops before Close so no further tick touches a
                                   ' closed form; closing ends Application.Run.
                                   t.Stop()
                                   frm.Close()
                               End Sub
            t.Start()
            ' Run blocks in the message loop on this thread, so the form's load work and the timer
            ' ticks both happen inside it.
            Application.Run(frm)
            ' An empty string means success, which matches the callers' Is.Empty checks; a failure
            ' carries the collected messages.
            Return If(ok, "", "no input " & String.Join("|", ui.Messages))
        End Using
    End Function

    ''' <summary>Whether the control is the one a click at its middle reaches, not hidden behind another.</summary>
    Private Shared Function OnTop(ByVal frm As Form, ByVal ctl As Control) As Boolean
        ' This is the control's centre in screen coordinates, using integer division.
        Dim pt As Point = ctl.PointToScreen(New Point(ctl.Width \ 2, ctl.Height \ 2))
        Dim c As Control = frm
        ' GetChildAtPoint returns only a direct child, so the walk goes down one level at a time
        ' until it reaches the control.
        Do Until c Is ctl
            ' Invisible children are skipped. A visible panel covering the point leads the walk
            ' into that panel, and it ends at Nothing.
            c = c.GetChildAtPoint(c.PointToClient(pt), GetChildAtPointSkip.Invisible)
            If c Is Nothing Then Return False
        Loop
        Return True
    End Function

    ''' <summary>Types text into the cell through the form's own editor.</summary>
    Private Shared Sub Edit(ByVal frm As Form, ByVal r As Integer, ByVal c As Integer, ByVal text As String)
        Ui.Invoke(frm, "ShowEditor", r, c)
        ' ShowEditor leaves the live editor in the private m_curEditor field; setting its Text
        ' mimics typing into the cell.
        CType(frm.GetType.GetField("m_curEditor", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Control).Text = text
        Ui.Invoke(frm, "HideEditor", True)
    End Sub

    ''' <summary>Clicks 詳細設定; once the settings dialog shows, lets change alter it and presses OK.</summary>
    Friend Shared Sub Settings(ByVal frm As Form, ByVal dialog As String, ByVal change As Action(Of Form))
        ' The timer is already running when the button is clicked, because the dialog can only be
        ' found from a tick while the click is being handled.
        Using t As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   ' ToList takes a snapshot, since pressing OK closes the dialog
                                   ' and changes OpenForms. The dialog is matched by its Name and
                                   ' only once it is visible.
                                   For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Name = dialog AndAlso f.Visible).ToList()
                                       ' Stopping first keeps later ticks from handling the same
                                       ' dialog again.
                                       t.Stop()
                                       change(d)
                                       Ui.Click(d, "btnOk")
                                   Next
                               End Sub
            Ui.Click(frm, "btnSyosai")
        End Using
    End Sub

    ''' <summary>A field of the conditions m_Joken in the program's main module.</summary>
    Friend Shared Function Joken(ByVal frm As Form, ByVal mdl As String, ByVal field As String) As Object
        ' m_Joken is a Shared field on the type MiteRio plus mdl in the form's assembly, so it is
        ' read with no instance.
        Dim j As Object = frm.GetType.Assembly.GetType("MiteRio." & mdl).GetField("m_Joken").GetValue(Nothing)
        ' The field is read by name from the value's runtime type; a misspelled field makes
        ' GetField return Nothing, and the call throws.
        Return j.GetType.GetField(field).GetValue(j)
    End Function

    <Test>
    Public Sub C15_M21_M62_TakeInputOnceTheirListIsLoaded()
        ' Each form is constructed only after logging in as its own program.
        TestServer.Login("C15")
        Assert.That(TakesInput(New FRM_C15_001), [Is].Empty, "C15")
        TestServer.Login("M21")
        Assert.That(TakesInput(New AuxClassificationForm), [Is].Empty, "M21")
        TestServer.Login("M62")
        Assert.That(TakesInput(New FRM_M62_001), [Is].Empty, "M62")
    End Sub

    <Test>
    Public Sub C15_F5SavesASettingThatF6AndTheNextStartShow()
        Using ui As New Ui, frm = Ui.Shown(Of FRM_C15_001)("C15")
            ' Confirmations are answered Yes so that saving goes ahead.
            ui.Answer = DialogResult.Yes
            Ui.Find(Of RadioButton)(frm, "RadioButton2").Checked = True
            Dim cbo = Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboKAIKEI_SOFT")
            ' Index 1 is expected to be stored as UNYO_VAL "1".
            cbo.SelectedIndex = 1
            Ui.Press(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'KAIKEI_SOFT'"), [Is].EqualTo("1"), String.Join("|", ui.Messages))
            ' The combo is moved away from the saved value, so F6 can only bring it back by
            ' reloading what was saved.
            cbo.SelectedIndex = 0
            Ui.Press(frm, "btnF6")
            Ui.Wait(frm)
            Assert.That(cbo.SelectedIndex, [Is].EqualTo(1))
        End Using
        ' A fresh instance shows the value read back from the table, not one held by the closed
        ' form.
        Using ui As New Ui, frm = Ui.Shown(Of FRM_C15_001)("C15")
            Assert.That(Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboKAIKEI_SOFT").SelectedIndex, [Is].EqualTo(1))
        End Using
        ' What the menu reads to show the accounting programs.
        Assert.That(gunyKAIKEI_SOFT, [Is].EqualTo(FKDef.genmKaikeiSoft.Yayoi))
        ' The value is reset to 0 so that later tests see the default setting again.
        Sql("UPDATE C15_UNYO SET UNYO_VAL = '0' WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'KAIKEI_SOFT'")
        TestServer.Login()
    End Sub

    <Test>
    Public Sub M62_F5RegistersAProductType()
        ' Each column name is parsed through the form's nested enmCol enum, so the test follows
        ' that enum's column order.
        Dim col = Function(n As String) CInt([Enum].Parse(GetType(FRM_M62_001).GetNestedType("enmCol", BindingFlags.NonPublic Or BindingFlags.Public), n))
        Using ui As New Ui, frm = Ui.Shown(Of FRM_M62_001)("M62")
            ui.Answer = DialogResult.Yes
            ' The last row is the empty row for new entries.
            Dim r As Integer = Ui.Sheet(frm, "spdMaster").RowCount - 1
            Edit(frm, r, col("Cd"), "T27")
            Edit(frm, r, col("Nm"), "二七種別")
            Edit(frm, r, col("Rm"), "二七")
            Ui.Press(frm, "btnF5")
            Ui.Wait(frm)
            ' The name and the short name are concatenated with ||, so both must be saved.
            Assert.That(Val("SELECT HIN_SYU_NM || HIN_SYU_RM FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = 'T27'"), [Is].EqualTo("二七種別二七"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub C01_ShowsItsFieldsAndCreatesTheCompanyWithTheTypedDigits()
        TestServer.Login("C01")
        Using ui As New Ui, frm As New FRM_C01_001
            frm.Show()
            ' DoEvents lets layout and load messages run before the hit tests.
            Application.DoEvents()
            Assert.That(frm.lblFrmTitle.Text, [Is].EqualTo("会社データ作成"))
            Assert.That(frm.btnF10.Text, [Is].EqualTo("作成"))
            For Each c As String In {"txtKaisyaCd", "txtKaisyaNm", "txtKessanMd", "numTanka", "numSur", "numJur"}
                ' Each field must be reachable by a click, not covered by the base form's panels.
                Assert.That(OnTop(frm, Ui.Find(Of Control)(frm, c)), c)
            Next
            ' Text as a user types it: under Mono this does not reach the box's Value.
            For Each v As String() In {({"txtKaisyaCd", "0006"}), ({"txtKaisyaNm", "六号会社"}), ({"txtKessanMd", "9"}), ({"numTanka", "2"}), ({"numSur", "1"}), ({"numJur", "3"})}
                Ui.Find(Of Control)(frm, v(0)).Text = v(1)
            Next
            Ui.Press(frm, "btnF10")
            ' Has.Some allows other messages alongside the completion message.
            Assert.That(ui.Messages, Has.Some.EqualTo("会社データを作成しました。"))
        End Using
        ' The subquery orders rows by key, so GROUP_CONCAT gives a fixed order. The typed 9 is
        ' stored as 0999, and 2, 1 and 3 go into the three decimal-place settings.
        Assert.That(Val("SELECT GROUP_CONCAT(UNYO_KEY || UNYO_VAL, ',') FROM (SELECT * FROM C15_UNYO WHERE KAISYA_CD = '0006' AND UNYO_KEY IN ('KESSAN_MD', 'TANKA_SYOSU_DISP', 'SUR_SYOSU_DISP', 'JUR_SYOSU_DISP') ORDER BY UNYO_KEY)"),
                    [Is].EqualTo("JUR_SYOSU_DISP3,KESSAN_MD0999,SUR_SYOSU_DISP1,TANKA_SYOSU_DISP2"))
        Assert.That(Val("SELECT KAISYA_NM FROM M02_KAISYA WHERE KAISYA_CD = '0006'"), [Is].EqualTo("六号会社"))
        TestServer.Login()
    End Sub

    <Test>
    Public Sub F02_ListsTheStockAndRegistersIt()
        TestServer.Login("F02")
        Using ui As New Ui, frm As New FRM_F02_001
            frm.Show()
            Application.DoEvents()
            Dim dgv = Ui.Find(Of DataGridView)(frm, "dgvZaiko")
            Assert.That(frm.lblFrmTitle.Text, [Is].EqualTo("開始在庫登録"))
            Assert.That(OnTop(frm, dgv) AndAlso OnTop(frm, Ui.Find(Of Control)(frm, "txtSoukoCd")))
            ' The warehouse and product were seeded in Data, so F5 lists exactly one row.
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "F27"
            Ui.Find(Of Control)(frm, "txtHinCd").Text = "F27H"
            Ui.Press(frm, "btnF5")
            Assert.That(dgv.Rows.Count, [Is].EqualTo(1), String.Join("|", ui.Messages))
            ' The quantity is set on the cell value directly, not typed.
            dgv.Rows(0).Cells("SUR").Value = 12
            Ui.Press(frm, "btnF10")
            ' The column keeps four decimals, so 12 reads back as "12.0000".
            Assert.That(Val("SELECT SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = '0001' AND SOUKO_CD = 'F27' AND HIN_CD = 'F27H'"), [Is].EqualTo("12.0000"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub C22_F10ChoosesTheFileToImport()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "C22Choose27.csv")
        ' An empty but existing file lets the open dialog accept the name.
        IO.File.WriteAllText(path, "")
        TestServer.Login("C22")
        ' The timer is enabled before F10, because the file dialog runs its own loop until it
        ' closes.
        Using ui As New Ui, frm As New FRM_C22_001, t As New Timer With {.Interval = 100, .Enabled = True}
            frm.Show()
            Application.DoEvents()
            Dim txt = Ui.Find(Of Control)(frm, "txtFileNm")
            Assert.That(OnTop(frm, txt))
            ' Types the name into the open dialog and presses its open button.
            AddHandler t.Tick, Sub()
                                   ' The visible dialog window is found by its internal type name,
                                   ' DialogForm.
                                   Dim d As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType.Name = "DialogForm")
                                   If d Is Nothing Then Return
                                   t.Stop()
                                   ' The window's private owner field holds the file dialog
                                   ' object; its controls are private fields on that object's base
                                   ' type.
                                   Dim dlg As Object = d.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                                   Dim field = Function(n As String) dlg.GetType.BaseType.GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                                   CType(field("fileNameComboBox"), ComboBox).Text = path
                                   CType(field("openSaveButton"), Button).PerformClick()
                               End Sub
            Ui.Press(frm, "btnF10")
            ' After the dialog closes, the chosen path lands in the file name box.
            Assert.That(txt.Text, [Is].EqualTo(path))
        End Using
    End Sub

    <Test>
    Public Sub LS10_TheListLeavesTheKeysFree()
        TestServer.Login("LS10")
        Using frm As New FRM_LS10_001
            frm.Show()
            Application.DoEvents()
            Assert.That(OnTop(frm, frm.btnF5) AndAlso OnTop(frm, Ui.Find(Of Control)(frm, "lvwSihsk")))
        End Using
    End Sub

    <Test>
    Public Sub DR21_DR31_DR41_ShowTheirTitlesHeadersAndOnlyTheirKeys()
        ' Factories delay construction so that each form is built after its own login.
        Dim forms As New Dictionary(Of String, Func(Of FRM_COM01_001)) From {{"DR21", Function() New FRM_DR21_001}, {"DR31", Function() New FRM_DR31_001}, {"DR41", Function() New FRM_DR41_001}}
        For Each pg As String In forms.Keys
            TestServer.Login(pg)
            Using frm = forms(pg)()
                frm.Show()
                ' The caption must equal the title label and must not be left as the base form's
                ' name.
                Assert.That(frm.Text, [Is].EqualTo(frm.lblFrmTitle.Text).And.Not.EqualTo("FRM_FK01_001"), pg)
                Assert.That(Ui.Sheet(frm, "spdBody").Columns(1).Label, [Is].EqualTo("商品コード"), pg)
                ' Every key from F5 to F11 must be blank, since these inquiries use none of them.
                Assert.That({frm.btnF5, frm.btnF6, frm.btnF7, frm.btnF8, frm.btnF9, frm.btnF10, frm.btnF11}.Select(Function(b) b.Text), Has.All.Empty, pg)
            End Using
        Next
        Using ui As New Ui, frm = Ui.Shown(Of FRM_DR21_001)("DR21")
            Dim txt As Control = Ui.Find(Of Control)(frm, "txtDenNo")
            ' H2701 exists only in the current D21 table, so the shown version is marked as
            ' current.
            txt.Text = "H2701"
            frm.GetType.GetMethod("txtDenNo_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
            Assert.That(Ui.Find(Of Label)(frm, "lblLogFl").Text, [Is].EqualTo("現在"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub LG05_LZ11_LZ16_SettingsDialogsOpenAndTheirChoicesTakeEffect()
        TestServer.Login("LG05")
        Using ui As New Ui, frm As New FRM_LG05_001
            frm.Show()
            Application.DoEvents()
            ' Its one choice, the printer, is kept in the program's ini; OK searches again.
            Dim printer As String = "", searches As String = "SELECT COUNT(*) FROM C16_OPERATION_LOG WHERE PG_ID = 'LG05' AND OPE_KBN = '集計'"
            Dim before As String = Val(searches)
            ' The dialog change here only reads the printer name and alters nothing.
            Settings(frm, "FRM_LG05_002", Sub(d) printer = Ui.Find(Of Control)(d, "cboPrinter").Text)
            Assert.That(printer, [Is].Not.Empty, String.Join("|", ui.Messages))
            Assert.That(Val(searches), [Is].Not.EqualTo(before))
        End Using
        TestServer.Login("LZ11")
        Using ui As New Ui, frm As New FRM_LZ11_001
            frm.Show()
            Application.DoEvents()
            Settings(frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "2")
            Assert.That(Joken(frm, "MDL_LZ11_Main", "Keta"), [Is].EqualTo("2"), String.Join("|", ui.Messages))
        End Using
        TestServer.Login("LZ16")
        Using ui As New Ui, frm As New FRM_LZ16_001
            frm.Show()
            Application.DoEvents()
            ' The test flips whatever the current value is, so the check proves the dialog changed
            ' it whatever state it started in.
            Dim chk As Boolean = Not CBool(Joken(frm, "MDL_LZ16_Main", "Jogai_Zaiko0"))
            Settings(frm, "FRM_LZ16_002", Sub(d) Ui.Find(Of CheckBox)(d, "chkJogai_Zaiko0").Checked = chk)
            Assert.That(Joken(frm, "MDL_LZ16_Main", "Jogai_Zaiko0"), [Is].EqualTo(chk), String.Join("|", ui.Messages))
        End Using
        ' Logging in with no id returns later tests to the default session.
        TestServer.Login()
    End Sub
End Class
