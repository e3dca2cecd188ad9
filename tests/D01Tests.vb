Imports NUnit.Framework
Imports System.Reflection

''' <summary>Estimate entry D01 through its own form.</summary>
<TestFixture>
Public Class D01Tests
    ''' <summary>
    ''' Private instance members of the form are reached by reflection with these flags.
    ''' </summary>
    Private Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Requires the query to return exactly Com01Err.Ok and returns the first cell trimmed, or ""
    ''' when there are no rows. A NULL cell also comes back as "", so MAX over no rows gives "".
    ''' </summary>
    Private Shared Function Val(ByVal sql As String) As String
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].EqualTo(Com01Err.Ok), sql)
        Return If(ds.Tables(0).Rows.Count = 0, "", ds.Tables(0).Rows(0)(0).ToString.Trim)
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D01")
        ' The tax, slip-category and product-kind rows are guarded by NOT EXISTS, so they go in
        ' even when another fixture already inserted them. The customer and product rows are plain
        ' inserts.
        Sql("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT 'D1', N'課税10', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = 'D1')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) SELECT 'D1', '20000101', 10 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = 'D1')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', 'C10', N'見積', 'C', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = 'C10')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) SELECT '0001', 'D1', N'販売', 0, 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE HIN_SYU_CD = 'D1')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, TAX_PROC_FL) VALUES ('0001', 'T1D', N'一見積商事', N'一見積', 'T1D', 1, " & CInt(FKDef.genmTaxProcFl.DenSoto) & ")",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H1D', N'単管', 'D1', 'D1', 1)")
    End Sub

    ''' <summary>
    ''' Logs in, shows a new form and pumps messages so its load code has run before a test touches
    ''' it.
    ''' </summary>
    Friend Shared Function Shown() As FRM_D01_001
        TestServer.Login("D01")
        Dim frm As New FRM_D01_001
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Friend Shared Sub Key(ByVal frm As Form, ByVal box As String, ByVal k As Keys)
        ' Invokes the form's private box_KeyDown handler with the box as sender, then pumps
        ' messages so whatever the key started can run.
        frm.GetType.GetMethod(box & "_KeyDown", NP).Invoke(frm, {Ui.Find(Of Control)(frm, box), New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    Private Shared Function Mode(ByVal frm As Form) As String
        ' Reads the private m_Mode field as text. The tests compare it with names such as Add_1,
        ' Add_2, Edit_2 and Delete_2.
        Return frm.GetType.GetField("m_Mode", NP).GetValue(frm).ToString
    End Function

    ''' <summary>Pumps messages until the form's worker (the update worker unless named) is done and the form is enabled.</summary>
    Friend Shared Sub Wait(ByVal frm As Form, Optional ByVal worker As String = "bgwKousin")
        ' The worker is a private property fetched by name.
        Dim bgw = CType(frm.GetType.GetProperty(worker, NP).GetValue(frm), ComponentModel.BackgroundWorker)
        ' Waits at most 20 seconds. A timeout does not fail here; the assertions after the wait
        ' do.
        Dim t As Date = Now.AddSeconds(20)
        Do
            Application.DoEvents() : Threading.Thread.Sleep(20)
        Loop While (bgw.IsBusy OrElse Not frm.Enabled) AndAlso Now < t
        ' One more pump lets messages posted just as the loop ended run.
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into the grid cell of field fld on line row as the cell editor would.</summary>
    Friend Shared Sub Cell(ByVal frm As Form, ByVal row As Integer, ByVal fld As Integer, ByVal editor As String, ByVal value As Object)
        Dim ed As Control = Ui.Find(Of Control)(frm, editor)
        ' The value's type picks the editor property: a Decimal sets Value, an Integer sets
        ' SelectedIndex on a combo, and anything else sets Text. Numbers for numeric cells must
        ' therefore be passed as Decimal (3D), since an Integer would be taken as a combo index.
        If TypeOf value Is Decimal Then
            ed.GetType.GetProperty("Value").SetValue(ed, CType(value, Decimal?))
        ElseIf TypeOf value Is Integer Then
            ed.GetType.GetProperty("SelectedIndex").SetValue(ed, value)
        Else
            ed.Text = CStr(value)
        End If
        ' Modified makes HideEditor treat the value as a user change, and Tag tells it which field
        ' the editor stands for.
        CType(ed, GrapeCity.Win.Editors.EditBase).Modified = True
        ed.Tag = fld
        frm.GetType.GetField("m_curRow", NP).SetValue(frm, row * 2)
        frm.GetType.GetField("m_curEditor", NP).SetValue(frm, ed)
        ' HideEditor(False) commits the editor's value to the grid as if the user had left the
        ' cell.
        frm.GetType.GetMethod("HideEditor", NP).Invoke(frm, {False})
        ' Resetting Modified keeps a later editor event from applying the same value again.
        CType(ed, GrapeCity.Win.Editors.EditBase).Modified = False
    End Sub

    ''' <summary>Types each line (record, product code, quantity, unit price) into the grid under the first slip category.</summary>
    Friend Shared Sub Lines(ByVal frm As Form, ParamArray ByVal lns As Object()())
        For Each ln As Object() In lns
            ' The fields used are 2 for the slip category (its first item), 4 for the product
            ' code, 8 for the quantity and 18 for the unit price.
            Cell(frm, CInt(ln(0)), 2, "cboEditor_Denku", 0)
            Cell(frm, CInt(ln(0)), 4, "txtEditorStr_Cd", ln(1))
            Cell(frm, CInt(ln(0)), 8, "txtEditorNum", ln(2))
            Cell(frm, CInt(ln(0)), 18, "txtEditorNum", ln(3))
        Next
    End Sub

    ''' <summary>F7 and the customer (T1D): the new estimate's lines open (Add_2).</summary>
    Friend Shared Sub Customer(ByVal frm As Form, Optional ByVal toksk As String = "T1D")
        Ui.Click(frm, "btnF7")
        Ui.Find(Of Control)(frm, "txtTokskCd").Text = toksk
        ' Modified makes the Enter handler treat the customer code as typed by the user.
        Ui.Find(Of GrapeCity.Win.Editors.EditBase)(frm, "txtTokskCd").Modified = True
        Key(frm, "txtTokskCd", Keys.Enter)
    End Sub

    ''' <summary>A new estimate for T1D of one line of 3 x H1D at 200, registered with F5; returns its MIT_NO.</summary>
    Private Shared Function NewEstimate(ByVal ui As Ui, ByVal frm As Form, Optional ByVal print As Boolean = False) As String
        Customer(frm)
        Cell(frm, 0, 2, "cboEditor_Denku", 0)
        Cell(frm, 0, 4, "txtEditorStr_Cd", "H1D")
        ' 3 × 200 gives the line amount of 600 that Line checks.
        Cell(frm, 0, 8, "txtEditorNum", 3D)
        Cell(frm, 0, 18, "txtEditorNum", 200D)
        Ui.Find(Of CheckBox)(frm, "chkSokuden_Mit").Checked = print
        ' Yes answers every confirmation that F5 raises.
        ui.Answer = DialogResult.Yes
        Ui.Click(frm, "btnF5")
        Wait(frm)
        ' Returns the largest MIT_NO for T1D, trimmed. MIT_NO is stored padded to nine characters,
        ' and with equal padding text order follows numeric order, so callers pad the result again
        ' for lookups.
        Return Val("SELECT MAX(MIT_NO) FROM D01_MIT_HD WHERE TOKSK_CD = 'T1D'")
    End Function

    ''' <summary>Acts on the next modal dialog of type T once it is shown.</summary>
    Private Shared Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        ' The dialog is modal, so the click that opens it blocks. The timer, started before that
        ' click, acts on the dialog from inside the dialog's message loop.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                ' The timer is disposed before act runs, so the action fires only
                                ' once.
                                If f IsNot Nothing AndAlso f.Visible Then tm.Dispose() : act(f)
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>F8 (or F9) and the estimate number: the estimate opened for edit (or delete).</summary>
    Friend Shared Sub Open(ByVal frm As Form, ByVal fkey As String, ByVal no As String)
        ' F8 opens the estimate for edit and F9 for delete. Enter on the number then loads the
        ' estimate.
        Ui.Click(frm, fkey)
        Ui.Find(Of Control)(frm, "txtMitNo").Text = no
        Ui.Find(Of GrapeCity.Win.Editors.EditBase)(frm, "txtMitNo").Modified = True
        Key(frm, "txtMitNo", Keys.Return)
    End Sub

    Private Shared Function Line(ByVal no As String) As String
        ' Returns product:quantity:amount for the first line row of the padded number, or "" when
        ' there is none. Here || is string concatenation in the database's SQL.
        Return Val("SELECT HIN_CD || ':' || SUR || ':' || KIN FROM D02_MIT_BD WHERE MIT_NO = '" & no.PadLeft(9) & "'")
    End Function

    <Test>
    Public Sub F7NewEstimateF5WritesHeadAndLines()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim no As String = NewEstimate(ui, frm)
            Assert.That(no, [Is].Not.Empty, String.Join("|", ui.Messages))
            Assert.That(Line(no), [Is].EqualTo("H1D:3:600"), String.Join("|", ui.Messages))
            ' After registering, the form is back at Add_1.
            Assert.That(Mode(frm), [Is].EqualTo("Add_1"))
        End Using
    End Sub

    <Test>
    Public Sub F8EditF5UpdatesTheLines()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim no As String = NewEstimate(ui, frm)
            Open(frm, "btnF8", no)
            Assert.That(Mode(frm), [Is].EqualTo("Edit_2"), String.Join("|", ui.Messages))
            ' The quantity changes from 3 to 5, so the amount becomes 5 × 200 = 1000.
            Cell(frm, 0, 8, "txtEditorNum", 5D)
            Ui.Click(frm, "btnF5")
            Wait(frm)
            Assert.That(Line(no), [Is].EqualTo("H1D:5:1000"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F9DeleteF5RemovesTheEstimate()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim no As String = NewEstimate(ui, frm)
            Open(frm, "btnF9", no)
            Assert.That(Mode(frm), [Is].EqualTo("Delete_2"), String.Join("|", ui.Messages))
            Ui.Click(frm, "btnF5")
            Wait(frm)
            ' The head and line counts are added, so "0" means neither table still holds the
            ' estimate.
            Assert.That(Val("SELECT (SELECT COUNT(*) FROM D01_MIT_HD WHERE MIT_NO = '" & no.PadLeft(9) & "') + (SELECT COUNT(*) FROM D02_MIT_BD WHERE MIT_NO = '" & no.PadLeft(9) & "')"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F6CancelsTheEntryWithoutWriting()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim before As String = Val("SELECT COUNT(*) FROM D01_MIT_HD")
            Customer(frm)
            Assert.That(Mode(frm), [Is].EqualTo("Add_2"))
            ' Yes confirms discarding the entry, and the head count must stay as it was.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF6")
            Assert.That(Mode(frm), [Is].Not.EqualTo("Add_2"))
            Assert.That(Val("SELECT COUNT(*) FROM D01_MIT_HD"), [Is].EqualTo(before))
        End Using
    End Sub

    <Test>
    Public Sub F10CopiesTheSlipToANewEstimate()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim no As String = NewEstimate(ui, frm)
            Open(frm, "btnF8", no)
            ' The copy dialog FRM_D01_004 is confirmed with OK once F10 opens it.
            OnDialog(Of FRM_D01_004)(Sub(d) Ui.Find(Of Button)(d, "btnOk").PerformClick())
            Ui.Click(frm, "btnF10")
            Assert.That(Mode(frm), [Is].EqualTo("Add_2"), String.Join("|", ui.Messages))
            ' This F5 answers No to its questions, yet the copy must still be registered under a
            ' new number.
            ui.Answer = DialogResult.No
            Ui.Click(frm, "btnF5")
            Wait(frm)
            Dim copy As String = Val("SELECT MAX(MIT_NO) FROM D01_MIT_HD WHERE TOKSK_CD = 'T1D'")
            Assert.That(copy, [Is].Not.EqualTo(no), String.Join("|", ui.Messages))
            ' The copy carries the original 3 × 200 line.
            Assert.That(Line(copy), [Is].EqualTo("H1D:3:600"))
        End Using
    End Sub

    <Test>
    Public Sub MemoIsSavedWithTheEstimate()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim no As String = NewEstimate(ui, frm)
            Open(frm, "btnF8", no)
            ' The memo dialog receives the text and is then confirmed with OK.
            OnDialog(Of FRM_D01_002)(Sub(d)
                                         Ui.Find(Of Control)(d, "txtMemo").Text = "午前搬入"
                                         Ui.Find(Of Button)(d, "btnOk").PerformClick()
                                     End Sub)
            Ui.Click(frm, "btnMemo")
            Ui.Click(frm, "btnF5")
            Wait(frm)
            Assert.That(Val("SELECT MEMO FROM D01_MIT_HD WHERE MIT_NO = '" & no.PadLeft(9) & "'"), [Is].EqualTo("午前搬入"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub RowInsertUpAndDownMoveTheLine()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Customer(frm)
            Cell(frm, 0, 2, "cboEditor_Denku", 0)
            Cell(frm, 0, 4, "txtEditorStr_Cd", "H1D")
            Dim sh = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
            ' Finds the line whose first sheet row shows H1D in column 3.
            Dim at = Function() Enumerable.Range(0, sh.RowCount \ 2).First(Function(r) sh.Cells(r * 2, 3).Text = "H1D")
            ' Sets the current sheet row (not the line) and column 3, then sends Ctrl plus the key
            ' through the grid's KeyDown handler.
            Dim move = Sub(row As Integer, k As Keys)
                           frm.GetType.GetField("m_curRow", NP).SetValue(frm, row)
                           frm.GetType.GetField("m_curCol", NP).SetValue(frm, 3)
                           Key(frm, "spd1", Keys.Control Or k)
                       End Sub
            move(0, Keys.I)
            Assert.That(at(), [Is].EqualTo(1), String.Join("|", ui.Messages))
            move(2, Keys.U)
            Assert.That(at(), [Is].EqualTo(0), String.Join("|", ui.Messages))
            move(0, Keys.D)
            Assert.That(at(), [Is].EqualTo(1), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F5WithoutLinesIsRefused()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Customer(frm)
            Ui.Click(frm, "btnF5")
            Wait(frm)
            ' With no lines, F5 is refused with this message, and the mode stays Add_2 so lines
            ' can still be entered.
            Assert.That(ui.Messages, Has.Some.Contains("明細を1行以上入力して下さい"))
            Assert.That(Mode(frm), [Is].EqualTo("Add_2"))
        End Using
    End Sub

    <Test>
    Public Sub F5WithoutAStartDateRegistersTheEstimate()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Dim before As String = Val("SELECT COUNT(*) FROM D01_MIT_HD WHERE TOKSK_CD = 'T1D'")
            Customer(frm)
            Lines(frm, {0, "H1D", 3D, 200D})
            ' Clearing the start date must not stop the registration, so the count rises by
            ' exactly one.
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtStartYmd").Value = Nothing
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM D01_MIT_HD WHERE TOKSK_CD = 'T1D'"), [Is].EqualTo(CStr(CInt(before) + 1)), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F5WithPrintOnHandsTheEstimateToDL01()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            ' The preview form is closed when it appears, so printing does not block.
            ui.CloseForms.Add("FRM_COM01_Preview")
            Dim no As String = NewEstimate(ui, frm, True)
            ' The print path leaves the slip in MDL_DL01_001.m_dtDenpyo, and its first row must
            ' carry the new number.
            Assert.That(MDL_DL01_001.m_dtDenpyo.Rows(0)("MIT_NO").ToString.Trim, [Is].EqualTo(no), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub ANewTaxRateGetsAFreshTaxLine()
        ' This test calls CLS_D01_Mit directly, without the form.
        TestServer.Login("D01")
        Dim oldHd As New CLS_D01_Mit.gtypMitHd, newHd As New CLS_D01_Mit.gtypMitHd, tax As New CLS_D01_Mit.gtypMitBd
        oldHd.Initialize() : newHd.Initialize() : tax.Initialize()
        oldHd.MDATA_NO = 1 : newHd.MDATA_NO = 1
        ' The old header holds one tax line at gunyTAX_LAST_LINE_NO with code D1 at rate 10.
        tax.MMEI_SEQ = 2 : tax.LINE_NO = gunyTAX_LAST_LINE_NO : tax.KAZEI_CD = "D1" : tax.ZEIRIT = 10 : tax.KIN = 100 : tax.ZEI = 100
        oldHd.Bd.Add(tax)
        ' The new totals hold only rate 8, under D8.
        Dim rates As New List(Of FKDef.gtypTotalByZeirit) From {New FKDef.gtypTotalByZeirit With {.KAZEI_CD = "D8", .ZEIRIT = 8, .KIN = 500, .ZEIOFF = 500}}
        Dim msg As String = ""
        Assert.That(New CLS_D01_Mit(gcnnMain).SetBdList_DenpyoZei(FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxHsuFl.Down, True, rates, newHd, oldHd, msg), [Is].EqualTo(0), msg)
        ' Single fails unless exactly one line is marked Add.
        Dim added As CLS_D01_Mit.gtypMitBd = newHd.Bd.Single(Function(b) b.KousinSiji = CLS_D01_Mit.enmKouSiji.Add)
        ' The added line is the rate-8 tax line, expected with both amount and tax at 0.
        Assert.That(added.ZEIRIT & ":" & added.KIN & ":" & added.ZEI, [Is].EqualTo("8:0:0"))
    End Sub

    <Test>
    Public Sub F5KeepsTheDeliveryTimeAsHoursAndMinutes()
        Using ui As New Ui, frm As FRM_D01_001 = Shown()
            Customer(frm)
            Lines(frm, {0, "H1D", 3D, 200D})
            ' The time is typed without a leading zero.
            Ui.Find(Of Control)(frm, "txtHaitTime").Text = "7:30"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Wait(frm)
            ' The time is stored as HH:mm, so 7:30 becomes 07:30. The inner Val finds the newest
            ' T1D estimate.
            Assert.That(Val("SELECT HAIT_TIME FROM D01_MIT_HD WHERE MIT_NO = '" & Val("SELECT MAX(MIT_NO) FROM D01_MIT_HD WHERE TOKSK_CD = 'T1D'").PadLeft(9) & "'"), [Is].EqualTo("07:30"), String.Join("|", ui.Messages))
        End Using
    End Sub
End Class
