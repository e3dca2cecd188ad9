Imports System.Reflection
Imports NUnit.Framework

''' <summary>Sales entry D11 through its own form FRM_D11_001.</summary>
<TestFixture>
Public Class D11FormTests

    ''' <summary>
    ''' Reads the form's private m_Mode, whose text names the step the form is in, such as Add_1 or
    ''' Edit_2.
    ''' </summary>
    Private Shared Function Mode(ByVal frm As FRM_D11_001) As String
        Return GetType(FRM_D11_001).GetField("m_Mode", F).GetValue(frm).ToString
    End Function

    Friend Shared Sub Key(ByVal ctl As Control, ByVal k As Keys)
        ' OnKeyDown is protected, so it is called by reflection; DoEvents then lets what the key
        ' handler posted run before the caller checks the form.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D11")
        ' The tax code, slip class and item kind rows are each inserted only where missing; T64C
        ' differs from T64 and T64B in SIME_TYPE, TAX_PROC_FL and its collection code K64, which
        ' the delivery invoice test uses.
        Sql("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT 'D6', N'課税10', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = 'D6')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) SELECT 'D6', '20000101', 10 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = 'D6')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '510')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) SELECT '0001', 'D6', N'販売', 0, 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE HIN_SYU_CD = 'D6')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIME_TYPE, TAX_PROC_FL, KAISYU_CD_TUDO, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T64', N'十一商事', N'十一', 'T64', 0, 0, '', 1, 1), ('0001', 'T64B', N'十一建設', N'十一B', 'T64B', 0, 0, '', 1, 1), ('0001', 'T64C', N'十一工務店', N'十一C', 'T64C', 2, 1, 'K64', 1, 1)",
            "INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY) VALUES ('0001', 'K64', N'現金', 1, 1, 0, 0)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, URI_TNK1_NUKI, HGEN_TNK_NUKI, SIYO_KBN) VALUES ('0001', 'H64', N'単管', 'D6', 'D6', 500, 300, 1)")
    End Sub

    ''' <summary>
    ''' Declared after its use in Mode; a class member may be used before its declaration.
    ''' </summary>
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Fld(ByVal frm As FRM_D11_001, ByVal name As String) As Object
        Return GetType(FRM_D11_001).GetField(name, F).GetValue(frm)
    End Function

    Private Shared Sub Run(ByVal frm As FRM_D11_001, ByVal name As String, ParamArray ByVal args() As Object)
        ' DoEvents after the call lets what the method started on the UI thread run before the
        ' next step.
        GetType(FRM_D11_001).GetMethod(name, F).Invoke(frm, args)
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into field id of the record at row r through the field's editor, as the grid does.</summary>
    Friend Shared Sub Cell(ByVal frm As FRM_D11_001, ByVal r As Integer, ByVal id As Integer, ByVal v As Object)
        ' The layout entry for field id gives its row offset Dan within a record and its column
        ' Retu.
        Dim f As SpdComm2.gtypSpdFldInfo = CType(Fld(frm, "m_SpdInfo"), SpdComm2.gtypSpdInfo).Fld(id)
        ' Opens the form's own editor on that cell, so the value goes in as a typed one would.
        Run(frm, "ShowEditor", r + f.Dan, f.Retu, True, False)
        Dim ed As Object = Fld(frm, "m_curEditor")
        If TypeOf ed Is Ctl_GcColorCombo Then
            Dim c As Ctl_GcColorCombo = CType(ed, Ctl_GcColorCombo)
            ' Combo fields take the item whose Tag equals v as text; with no match FindIndex gives
            ' -1.
            c.SelectedIndex = c.Items.Cast(Of GrapeCity.Win.Editors.ListItem).ToList.FindIndex(Function(it) CStr(it.Tag) = CStr(v))
        ElseIf TypeOf ed Is Ctl_GcColorNum Then
            CType(ed, Ctl_GcColorNum).Value = CDec(v)
        Else
            ' Any other editor gets v as text.
            CType(ed, Control).Text = CStr(v)
        End If
        ' ed is an Object, so Modified is set late-bound on whichever editor type it is.
        ed.Modified = True
        ' Hands the editor's value to the form's handler that writes it into the cell.
        Run(frm, "CellUpdateFromEditor", New Object() {Nothing})
    End Sub

    ''' <summary>F5 answered Yes, waiting for the background update to end.</summary>
    Friend Shared Sub F5(ByVal ui As Ui, ByVal frm As FRM_D11_001)
        ' Set before the click so the confirmation F5 asks is answered Yes.
        ui.Answer = DialogResult.Yes
        Ui.Click(frm, "btnF5")
        Dim bgw As ComponentModel.BackgroundWorker = CType(GetType(FRM_D11_001).GetProperty("bgwKousin", F).GetValue(frm), ComponentModel.BackgroundWorker)
        ' The update runs on bgwKousin; pumping messages while it is busy lets its completion run
        ' on the UI thread, and the 20 ms sleep keeps the wait from spinning.
        Do While bgw.IsBusy : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
        ' One more pass for anything the completion posted.
        Application.DoEvents()
    End Sub

    Private Shared Function Opened() As FRM_D11_001
        ' Logged in as D11 before the form is built; callers dispose it through Using.
        TestServer.Login("D11")
        Dim frm As New FRM_D11_001
        frm.Show() : Application.DoEvents()
        Return frm
    End Function

    ''' <summary>F7, customer T64, one line of H64 (qty x price), F5 answered Yes: the new slip's DATA_NO.</summary>
    Private Shared Function NewSlip(ByVal ui As Ui, ByVal frm As FRM_D11_001, ByVal qty As Decimal, ByVal tanka As Decimal) As Integer
        Ui.Click(frm, "btnF7")
        Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, "txtTokskCd")
        t.Text = "T64" : t.Modified = True : Key(t, Keys.Enter)
        ' Fields 1, 3, 7 and 18 of the first line: slip class 510, item H64, quantity and price;
        ' with 3 and 500 the line amount is 1500.
        Cell(frm, 0, 1, "510") : Cell(frm, 0, 3, "H64") : Cell(frm, 0, 7, qty) : Cell(frm, 0, 18, tanka)
        F5(ui, frm)
        ' The newest T64 slip is the one just saved.
        Return CInt(Val("SELECT MAX(DATA_NO) FROM D11_URI_HD WHERE TOKSK_CD = 'T64'"))
    End Function

    ''' <summary>F8 (edit), F9 (delete) or the cost-only button on the slip number no, through Enter on the number.</summary>
    Private Shared Sub OpenSlip(ByVal frm As FRM_D11_001, ByVal btn As String, ByVal no As Integer)
        ' The cost-only button is reached through F8 first, then clicked in place of Enter once
        ' the number is in.
        Ui.Click(frm, If(btn = "btnGenkaOnly", "btnF8", btn))
        Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, "txtDenNo")
        ' The form takes the DEN_NO, looked up from the DATA_NO.
        t.Text = Val("SELECT DEN_NO FROM D11_URI_HD WHERE DATA_NO = " & no) : t.Modified = True
        If btn = "btnGenkaOnly" Then Ui.Click(frm, btn) Else Key(t, Keys.Enter)
    End Sub

    ''' <summary>Answers the modal dialog T once shown: act fills it, then OK.</summary>
    Private Shared Function OnDialog(Of T As Form)(ByVal act As Action(Of T)) As Timer
        ' Ticks every 100 ms, also while the modal dialog holds up the click that opened it.
        Dim tm As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler tm.Tick, Sub()
                                ' ToList first, since pressing OK closes the form and changes
                                ' Application.OpenForms during the loop.
                                For Each f As T In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible).ToList
                                    act(f) : Ui.Click(f, "btnOk")
                                Next
                            End Sub
        ' The caller's Using disposes the timer once the click returns.
        Return tm
    End Function

    <Test>
    Public Sub D11_F5_NewSlipWritesHeadAndLine()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 3, 500)
            Assert.That(Val("SELECT TOKSK_CD FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("T64"))
            Assert.That(CDec(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & no & " AND HIN_CD = 'H64'")), [Is].EqualTo(1500D))
            ' After saving, the form is back at the first step of a new slip.
            Assert.That(Mode(frm), [Is].EqualTo("Add_1"))
        End Using
    End Sub

    <Test>
    Public Sub D11_F8_EditUpdatesTheLine()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 3, 500)
            OpenSlip(frm, "btnF8", no)
            Assert.That(Mode(frm), [Is].EqualTo("Edit_2"))
            ' Quantity 3 becomes 4, so the amount goes from 1500 to 4 x 500 = 2000.
            Cell(frm, 0, 7, 4)
            F5(ui, frm)
            Assert.That(CDec(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & no & " AND HIN_CD = 'H64'")), [Is].EqualTo(2000D))
        End Using
    End Sub

    <Test>
    Public Sub D11_F9_DeleteRemovesTheSlip()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 1, 500)
            OpenSlip(frm, "btnF9", no)
            Assert.That(Mode(frm), [Is].EqualTo("Delete_2"))
            F5(ui, frm)
            Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub D11_F6_CancelWritesNothing()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            ' Counting all headers before and after shows that no slip was written.
            Dim before As String = Val("SELECT COUNT(*) FROM D11_URI_HD")
            Ui.Click(frm, "btnF7")
            Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, "txtTokskCd")
            t.Text = "T64" : t.Modified = True : Key(t, Keys.Enter)
            Cell(frm, 0, 1, "510") : Cell(frm, 0, 3, "H64")
            ' Answers Yes to the question F6 asks.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF6")
            Assert.That(Mode(frm), [Is].Not.EqualTo("Add_2"))
            Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD"), [Is].EqualTo(before))
        End Using
    End Sub

    <Test>
    Public Sub D11_F10_CopySlipToAnotherCustomer()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 2, 500)
            OpenSlip(frm, "btnF8", no)
            ' The copy dialog gets the new customer T64B, then OK.
            Using OnDialog(Of FRM_D11_004)(Sub(d) Ui.Find(Of TextBox)(d, "txtTokskCd_New").Text = "T64B")
                Ui.Click(frm, "btnF10")
            End Using
            ' The copy opens as an unsaved new slip in Add_2.
            Assert.That(Mode(frm), [Is].EqualTo("Add_2"))
            F5(ui, frm)
            Dim copy As String = Val("SELECT MAX(DATA_NO) FROM D11_URI_HD WHERE TOKSK_CD = 'T64B'")
            Assert.That(copy, [Is].Not.EqualTo(CStr(no)))
            Assert.That(Val("SELECT TOKSK_CD FROM D11_URI_HD WHERE DATA_NO = " & copy), [Is].EqualTo("T64B"))
            ' The copied line keeps its 2 x 500 = 1000.
            Assert.That(CDec(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & copy & " AND HIN_CD = 'H64'")), [Is].EqualTo(1000D))
        End Using
    End Sub

    <Test>
    Public Sub D11_CostOnlyChangeLocksTheSalesCellsAndSavesTheCost()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 2, 500)
            OpenSlip(frm, "btnGenkaOnly", no)
            Dim sh = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").ActiveSheet
            ' Sheet cell (1, 4), the quantity, is locked in cost-only mode.
            Assert.That(SpdComm.GetCellState_Editable(sh, 1, 4), [Is].False, "quantity")
            ' Field 16 holds the cost price.
            Cell(frm, 0, 16, 350)
            F5(ui, frm)
            Assert.That(CDec(Val("SELECT GENTANKA FROM D12_URI_BD WHERE DATA_NO = " & no & " AND HIN_CD = 'H64'")), [Is].EqualTo(350D))
            ' The sales amount is untouched: still 2 x 500.
            Assert.That(CDec(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & no & " AND HIN_CD = 'H64'")), [Is].EqualTo(1000D))
        End Using
    End Sub

    <Test>
    Public Sub D11_MemoIsSavedWithTheSlip()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Dim no As Integer = NewSlip(ui, frm, 1, 500)
            OpenSlip(frm, "btnF8", no)
            Using OnDialog(Of FRM_D11_002)(Sub(d) Ui.Find(Of Control)(d, "txtMemo").Text = "十一のメモ")
                Ui.Click(frm, "btnMemo")
            End Using
            F5(ui, frm)
            Assert.That(Val("SELECT MEMO FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("十一のメモ"))
        End Using
    End Sub

    <Test>
    Public Sub D11_NewSlipWithDeliveryInvoiceHandsItToDL11()
        Using ui As New Ui, frm As FRM_D11_001 = Opened()
            Ui.Click(frm, "btnF7")
            Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, "txtTokskCd")
            t.Text = "T64C" : t.Modified = True : Key(t, Keys.Enter)
            Dim chk As CheckBox = Ui.Find(Of CheckBox)(frm, "chkSokudenNhn")
            Assert.That(chk.Visible, [Is].True, "shown for a pay-per-slip customer")
            chk.Checked = True
            Cell(frm, 0, 1, "510") : Cell(frm, 0, 3, "H64") : Cell(frm, 0, 7, 2) : Cell(frm, 0, 18, 500)
            F5(ui, frm)
            Dim den As String = Val("SELECT DEN_NO FROM D11_URI_HD WHERE TOKSK_CD = 'T64C'")
            ' The operation log entry of D11 for 発行 (issue) names the delivery invoice and the new
            ' slip number.
            Assert.That(Val("SELECT OPE_DETAIL FROM C16_OPERATION_LOG WHERE OPE_KBN = '発行' AND PG_ID = 'D11'"), [Is].EqualTo("納品請求書, 売上No: " & den))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub D11_F9_DeletesASlipNotMadeFromAnOrderWhenNumbersStartAtOne()
        ' Numbering starts at 1 for this test only; Finally puts MIN_NO back to 0 for the tests
        ' after it.
        Sql("UPDATE C03_SAIBANOYA SET MIN_NO = 1 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'")
        Try
            Using ui As New Ui, frm As FRM_D11_001 = Opened()
                Dim no As Integer = NewSlip(ui, frm, 1, 500)
                OpenSlip(frm, "btnF9", no)
                ' F5 must be enabled for the delete; the collected messages are the failure text.
                Assert.That(Ui.Find(Of Control)(frm, "btnF5").Enabled, [Is].True, String.Join("/", ui.Messages))
                F5(ui, frm)
                Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("0"))
            End Using
        Finally
            Sql("UPDATE C03_SAIBANOYA SET MIN_NO = 0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'")
        End Try
    End Sub
End Class
