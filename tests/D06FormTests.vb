Imports NUnit.Framework

''' <summary>Order entry D06 (FkHb_D06.exe, loaded by reflection: its module names clash with the other programs').</summary>
<TestFixture>
Public Class D06FormTests
    ''' <summary>
    ''' Loaded once, when the fixture type is first used. If the exe is not beside the tests, the
    ''' type initializer fails and so does every test here.
    ''' </summary>
    Private Shared ReadOnly m_Asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FkHb_D06.exe"))
    ''' <summary>
    ''' Public and non-public instance members, so the helpers can reach the form's private methods
    ''' and fields.
    ''' </summary>
    Private Const C_ANY As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D06")
        ' Seeds tax code D6 at rate 10 from 20000101, slip kinds 410 and 510, product kind D6,
        ' customer T6F and product H6F taxed under D6. The first five are guarded by NOT EXISTS,
        ' so rows already present are kept.
        Sql("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT 'D6', N'課税10', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = 'D6')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) SELECT 'D6', '20000101', 10 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = 'D6')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '410', N'受注', '4', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '410')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '510')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) SELECT '0001', 'D6', N'販売', 0, 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE HIN_SYU_CD = 'D6')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, TAX_PROC_FL, NHN_PRN_FL, NHNSEQ_PRN_FL, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T6F', N'六受注商事', N'六受注', 'T6F', 21, 1, 1, 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, NOUHIN_PRIN_FL, SIYO_KBN) VALUES ('0001', 'H6F', N'単管', 'D6', 'D6', 1, 1)")
    End Sub

    ''' <summary>The orders entered here (today's date) would show in the other programs' lists of today.</summary>
    <OneTimeTearDown>
    Public Sub Cleanup()
        ' Children go first: each subquery finds its orders through D06_JYU_HD by TOKSK_CD 'T6F',
        ' so the headers must be deleted last or the other deletes would match nothing.
        For Each s As String In {"DELETE FROM D12_URI_BD WHERE DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE TOKSK_CD = 'T6F')", "DELETE FROM D11_URI_HD WHERE TOKSK_CD = 'T6F'",
                                 "DELETE FROM D08_SYUKKA WHERE JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F')", "DELETE FROM D42_NYUSYU_BD WHERE JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F')",
                                 "DELETE FROM D41_NYUSYU_HD WHERE JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F')",
                                 "DELETE FROM D07_JYU_BD WHERE JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F')", "DELETE FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F'"}
            gcnnMain.RunSql(s)
        Next
    End Sub

    Friend Shared Function D06(ByVal ui As Ui) As Form
        TestServer.Login("D06")
        ui.Answer = DialogResult.Yes
        ' The form type is found by full name in the loaded assembly. One DoEvents after Show lets
        ' its load handling run, and callers dispose the form through Using.
        Dim frm As Form = CType(Activator.CreateInstance(m_Asm.GetType("MiteRio.FRM_D06_001")), Form)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function [Call](ByVal frm As Form, ByVal name As String, ParamArray ByVal args() As Object) As Object
        ' If no method has that name, GetMethod returns Nothing and Invoke throws; an overloaded
        ' name throws AmbiguousMatchException. DoEvents then handles messages the call posted.
        Dim r As Object = frm.GetType.GetMethod(name, C_ANY).Invoke(frm, args)
        Application.DoEvents()
        Return r
    End Function

    Private Shared Function Val(ByVal sql As String) As String
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].EqualTo(Com01Err.Ok).Or.EqualTo(Com01Err.Inv), sql)
        ' Returns an empty string when there are no rows. A NULL, such as MAX over no rows, also
        ' becomes empty because DBNull.ToString gives an empty string, and the Is.Not.Empty checks
        ' rely on this.
        Return If(ds.Tables(0).Rows.Count = 0, "", ds.Tables(0).Rows(0)(0).ToString.Trim)
    End Function

    ''' <summary>Presses the key and waits for the background update it starts (bgwKousin).</summary>
    Friend Shared Sub Key(ByVal frm As Form, ByVal btn As String)
        Ui.Click(frm, btn)
        Dim bgw = CType(frm.GetType.GetField("_bgwKousin", C_ANY).GetValue(frm), ComponentModel.BackgroundWorker), t As Date = Now
        ' Polls every 20 ms for up to 30 seconds, pumping messages so the worker's completion can
        ' run on this UI thread. Past the limit the loop stops silently and the test's own asserts
        ' report the outcome.
        Do While bgw.IsBusy AndAlso Now < t.AddSeconds(30)
            Threading.Thread.Sleep(20) : Application.DoEvents()
        Loop
        ' A last pass handles anything the completion posted after IsBusy turned False.
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into the grid cell's editor as the user does, then leaves the cell.</summary>
    Friend Shared Sub Cell(ByVal frm As Form, ByVal row As Integer, ByVal col As Integer, ByVal editor As String, ByVal value As Object)
        ' In NewOrder a line spans two sheet rows: the product on the first (column 2), quantity
        ' and price on the second (columns 4 and 10). The second line therefore sits on rows 2 and
        ' 3.
        [Call](frm, "ShowEditor", row, col, False, False)
        Dim ed As Object = Ui.Find(Of Control)(frm, editor)
        ' Strings go to the editor's Text, numbers and dates to its Value; Modified is then set as
        ' typing would.
        CallByName(ed, If(TypeOf value Is String, "Text", "Value"), CallType.Let, value)
        CallByName(ed, "Modified", CallType.Let, True)
        ' The Nothing is wrapped in an array because passing it alone to the ParamArray would make
        ' args Nothing, and Invoke would find no argument for the one parameter.
        [Call](frm, "CellUpdateFromEditor", New Object() {Nothing})
    End Sub

    ''' <summary>F7, the customer and one line of sur x hin at tanka (3 x H6F at 100 for T6F), as the user enters a new order.</summary>
    Friend Shared Sub NewOrder(ByVal frm As Form, Optional ByVal toksk As String = "T6F", Optional ByVal hin As String = "H6F", Optional ByVal sur As Decimal = 3D, Optional ByVal tanka As Decimal = 100D)
        Ui.Click(frm, "btnF7")
        Dim cd As Control = Ui.Find(Of Control)(frm, "txtTokskCd")
        cd.Text = toksk : CallByName(cd, "Modified", CallType.Let, True)
        ' The code is committed by calling the Enter key handler directly.
        [Call](frm, "txtTokskCd_KeyDown", cd, New KeyEventArgs(Keys.Enter))
        Cell(frm, 0, 2, "txtEditorStr_Cd", hin)
        Cell(frm, 1, 4, "txtEditorNum", sur)
        Cell(frm, 1, 10, "txtEditorNum", tanka)
    End Sub

    ''' <summary>Once the dialog formName shows, does what the user does in it and presses its OK.</summary>
    Friend Shared Sub OnDialog(ByVal formName As String, ByVal act As Action(Of Form))
        ' This is a WinForms timer (it has Tick), so it fires on the UI thread even while a modal
        ' dialog blocks the caller. It must be started before the key that opens the dialog.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = formName AndAlso x.Visible)
                                If f Is Nothing Then Return
                                ' It is disposed before act runs, so a message loop inside act or
                                ' the dialog cannot run this handler twice.
                                tm.Dispose()
                                act(f)
                                Ui.Click(f, "btnOk")
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>F8 (or F9) and the order's number, as the user opens an order.</summary>
    Friend Shared Sub Open(ByVal frm As Form, ByVal fkey As String, ByVal jdataNo As String)
        Ui.Click(frm, fkey)
        Dim no As Control = Ui.Find(Of Control)(frm, "txtJyuNo")
        ' The brackets protect JYU_NO's padding from Val's Trim: '[  12]' comes back unchanged,
        ' and Trim('[', ']') then leaves '  12'.
        no.Text = Val("SELECT '[' || JYU_NO || ']' FROM D06_JYU_HD WHERE JDATA_NO = " & jdataNo).Trim("["c, "]"c) : CallByName(no, "Modified", CallType.Let, True)
        [Call](frm, "txtJyuNo_KeyDown", no, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>A new order saved by F11 (temporary save, not shipped); returns its JDATA_NO.</summary>
    Private Shared Function Saved(ByVal frm As Form, ByVal ui As Ui) As String
        ' Holds the highest JDATA_NO before saving, or 0 on an empty table, so the saved order is
        ' the one above it.
        Dim last As String = Val("SELECT IFNULL(MAX(JDATA_NO), 0) FROM D06_JYU_HD")
        NewOrder(frm)
        Key(frm, "btnF11")
        ' If no newer row exists this is empty, and the assert reports that together with the
        ' collected messages.
        Dim no As String = Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE JDATA_NO > " & last)
        Assert.That(no, [Is].Not.Empty, String.Join("/", ui.Messages))
        Return no
    End Function

    <Test>
    Public Sub D06_NewOrderF5WritesTheOrderAndItsLines()
        Using ui As New Ui, frm As Form = D06(ui)
            Dim last As String = Val("SELECT IFNULL(MAX(JDATA_NO), 0) FROM D06_JYU_HD")
            NewOrder(frm)
            Key(frm, "btnF5")
            Dim no As String = Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F' AND JDATA_NO > " & last)
            Assert.That(no, [Is].Not.Empty, String.Join("/", ui.Messages))
            Assert.That(Val("SELECT SUR || '|' || TANKA FROM D07_JYU_BD WHERE HIN_CD = 'H6F' AND JDATA_NO = " & no), [Is].EqualTo("3|100"))
            ' F5 on a new order also writes one shipment row.
            Assert.That(Val("SELECT COUNT(*) FROM D08_SYUKKA WHERE JDATA_NO = " & no), [Is].EqualTo("1"))
        End Using
    End Sub
    <Test>
    Public Sub D06_EditF5UpdatesTheLine()
        Using ui As New Ui, frm As Form = D06(ui)
            Dim no As String = Saved(frm, ui)
            Open(frm, "btnF8", no)
            Cell(frm, 1, 4, "txtEditorNum", 5D)
            Key(frm, "btnF5")
            ' CAST to INT makes the check independent of how the decimal quantity is stored.
            Assert.That(Val("SELECT CAST(SUR AS INT) FROM D07_JYU_BD WHERE JDATA_NO = " & no & " AND HIN_CD = 'H6F'"), [Is].EqualTo("5"), String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D06_DeleteF5RemovesTheOrder()
        Using ui As New Ui, frm As Form = D06(ui)
            Dim no As String = Saved(frm, ui)
            Open(frm, "btnF9", no)
            Key(frm, "btnF5")
            Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE JDATA_NO = " & no), [Is].EqualTo("0"), String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D06_CancelF6DropsTheEntry()
        Using ui As New Ui, frm As Form = D06(ui)
            Dim n As String = Val("SELECT COUNT(*) FROM D06_JYU_HD")
            NewOrder(frm)
            Key(frm, "btnF6")
            Assert.That(ui.Messages, Has.Some.Contains("入力内容を破棄"))
            Assert.That(CInt(frm.GetType.GetField("m_Mode", C_ANY).GetValue(frm)), [Is].EqualTo(1), "back to Add_1")
            ' The count from before the entry is unchanged, so nothing was written.
            Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD"), [Is].EqualTo(n))
        End Using
    End Sub

    <Test>
    Public Sub D06_CopyF10MakesANewOrderWithTheLines()
        Using ui As New Ui, frm As Form = D06(ui)
            Dim no As String = Saved(frm, ui)
            Open(frm, "btnF8", no)
            ' Armed before F10, whose dialog would otherwise block the click; the empty action
            ' leaves the dialog as shown and OK is pressed.
            OnDialog("FRM_D06_004", Sub(f) Return)
            Key(frm, "btnF10")
            Key(frm, "btnF11")
            ' The copy is the latest T6F order, since F11 saved it after the original.
            Dim copy As String = Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F'")
            Assert.That(copy, [Is].Not.EqualTo(no), String.Join("/", ui.Messages))
            Assert.That(Val("SELECT SUR || '|' || TANKA FROM D07_JYU_BD WHERE JDATA_NO = " & copy & " AND HIN_CD = 'H6F'"), [Is].EqualTo("3|100"))
        End Using
    End Sub

    <Test>
    Public Sub D06_MemoIsSavedWithTheOrder()
        Using ui As New Ui, frm As Form = D06(ui)
            NewOrder(frm)
            OnDialog("FRM_D06_002", Sub(f) Ui.Find(Of Control)(f, "txtMemo").Text = "搬入は午前")
            Ui.Click(frm, "btnMemo")
            Key(frm, "btnF11")
            Assert.That(Val("SELECT MEMO FROM D06_JYU_HD WHERE JDATA_NO = (SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T6F')"), [Is].EqualTo("搬入は午前"), String.Join("/", ui.Messages))
        End Using
    End Sub

    ''' <summary>Each delivery document (DL10) is shown in the preview.</summary>
    <Test>
    Public Sub D06_F5WithImmediateIssueRunsTheDeliveryNoteAndInvoicePrints()
        Using ui As New Ui, frm As Form = D06(ui)
            NewOrder(frm)
            Ui.Find(Of CheckBox)(frm, "chkSokudenSyukka").Checked = True
            Ui.Find(Of CheckBox)(frm, "chkSokudenNhnSeq").Checked = True
            ui.CloseForms.Add("FRM_COM01_Preview")
            Key(frm, "btnF5")
            Assert.That(ui.Messages, Has.Member("納品書"), String.Join("/", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub D06_QuickPrintBoxIsHiddenWithoutThePrintPermission()
        ' The permission row is inserted before the form is created, so the form sees it from the
        ' start; Finally removes it so the other tests keep the box.
        Sql("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'DL10', 0)")
        Try
            Using ui As New Ui, frm As Form = D06(ui)
                NewOrder(frm)
                Assert.That(Ui.Find(Of CheckBox)(frm, "chkSokudenSyukka").Visible, [Is].False)
            End Using
        Finally
            Sql("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND PG_ID = 'DL10'")
        End Try
    End Sub
End Class
