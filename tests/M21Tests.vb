Imports System.Reflection
Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The auxiliary classification master M21 through its own form.</summary>
<TestFixture>
Public Class M21Tests
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("M21")
        ' Seeds one row for each master the form switches between. Units M2A, M2U, M2D and M2X are
        ' the ones tests view, rename, delete and discard. M37 gets M2H with flag 0 and M2R with
        ' flag 1. Customer M21T gets an existing contact, G1.
        Sql("INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM) VALUES ('0001', 'M21C', N'二一得意先')",
            "INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_NM) VALUES ('0001', 'M21S', N'二一仕入')",
            "INSERT INTO M21_TANI (KAISYA_CD, TANI_CD, TANI_NM) VALUES ('0001', 'M2A', N'本'), ('0001', 'M2U', N'旧'), ('0001', 'M2D', N'消'), ('0001', 'M2X', N'取')",
            "INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_CD, HAIHEN_FL, HAIHEN_NM, SIYO_KBN, CNTER) VALUES ('0001', 'M2H', 0, N'便', 1, 0), ('0001', 'M2R', 1, N'返', 1, 1)",
            "INSERT INTO M22_KEISYO (KAISYA_CD, KEISYO_CD, KEISYO_NM) VALUES ('0001', 'M2K', N'殿')",
            "INSERT INTO M38_SEIQ_MEI_BNR (KAISYA_CD, SEIQ_MEI_BNR_NO, SEIQ_MEI_BNR_NM) VALUES ('0001', '21', N'二一明細')",
            "INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) VALUES ('0001', '1', 'M21P', N'二一親')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1) VALUES ('0001', 'M21T', N'二一商事')",
            "INSERT INTO M81_GOTANTOU (KAISYA_CD, TOKSK_CD, GOTANTOU_CD, GOTANTOU_NM, SIYO_KBN) VALUES ('0001', 'M21T', 'G1', N'既存', 1)")
    End Sub

    Private Shared Function Opened() As AuxClassificationForm
        Return Ui.Shown(Of AuxClassificationForm)("M21")
    End Function

    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        Return Ui.Sheet(frm, "spdMaster")
    End Function

    Private Shared Sub Pick(ByVal frm As Form, ByVal radio As String)
        Ui.Find(Of RadioButton)(frm, radio).Checked = True
        ' Checking a radio reloads the grid for that master; the wait lets the load finish before
        ' the sheet is read.
        Ui.Wait(frm)
    End Sub

    ''' <summary>Types text into the cell through the form's own editor.</summary>
    Private Shared Sub Edit(ByVal frm As Form, ByVal r As Integer, ByVal c As Integer, ByVal text As String)
        ' Opens the form's own editor on the cell, sets the text through the private m_curEditor
        ' field, then HideEditor(True) writes the text back to the grid.
        Ui.Invoke(frm, "ShowEditor", r, c)
        CType(frm.GetType.GetField("m_curEditor", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Control).Text = text
        Ui.Invoke(frm, "HideEditor", True)
    End Sub

    ''' <summary>Fills the new row with the code and name, presses F5 and returns the messages.</summary>
    Private Shared Function Register(ByVal frm As Form, ByVal ui As Ui, ByVal cd As String, ByVal nm As String) As String
        ' The last row is the empty entry row; column 2 holds the code and column 3 the name.
        Dim r As Integer = Sheet(frm).RowCount - 1
        Edit(frm, r, 2, cd)
        Edit(frm, r, 3, nm)
        Ui.Click(frm, "btnF5")
        Ui.Wait(frm)
        Return String.Join("|", ui.Messages)
    End Function

    <Test>
    Public Sub M21_ShowsCustomerCategoriesThenThePickedMaster()
        Using ui As New Ui, frm = Opened()
            ' On opening, the form shows customer categories before any radio is picked.
            Assert.That(Ui.RowOf(Sheet(frm), 2, "M21C"), [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            Pick(frm, "radTani")
            Dim sh = Sheet(frm), r As Integer = Ui.RowOf(sh, 2, "M2A")
            Assert.That(sh.Cells(r, 3).Text, [Is].EqualTo("本"))
            Assert.That(sh.Cells(r, 4).Text, [Is].Not.Empty)
        End Using
    End Sub

    <Test>
    Public Sub M21_F5AddsUpdatesAndDeletesUnits()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radTani")
            Dim sh = Sheet(frm)
            ' One F5 must apply all three changes at once: renaming M2U, deleting M2D (ticked in
            ' column 1) and adding M2N.
            Edit(frm, Ui.RowOf(sh, 2, "M2U"), 3, "新")
            sh.Cells(Ui.RowOf(sh, 2, "M2D"), 1).Value = True
            Dim msgs = Register(frm, ui, "M2N", "箱")
            ' Expected result: M2D is gone, the new M2N has a counter of 0, and M2U's counter is 1
            ' after its single update.
            Assert.That(Val("SELECT GROUP_CONCAT(TANI_CD || TANI_NM || CNTER, ',') FROM (SELECT * FROM M21_TANI WHERE TANI_CD IN ('M2N', 'M2U', 'M2D') ORDER BY TANI_CD)"), [Is].EqualTo("M2N箱0,M2U新1"), msgs)
            Assert.That(Ui.RowOf(Sheet(frm), 2, "M2N"), [Is].GreaterThanOrEqualTo(0))
        End Using
    End Sub

    <Test>
    Public Sub M21_F6DiscardsTheEdits()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radTani")
            Edit(frm, Ui.RowOf(Sheet(frm), 2, "M2X"), 3, "変")
            ' Answers Yes to the confirmation, so F6 throws away the unsaved rename.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF6")
            Ui.Wait(frm)
            Dim sh = Sheet(frm)
            ' M2X is back to its stored name, and with no edits left, F5 is disabled.
            Assert.That(sh.Cells(Ui.RowOf(sh, 2, "M2X"), 3).Text, [Is].EqualTo("取"))
            Assert.That(Ui.Find(Of Button)(frm, "btnF5").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub M21_F8SwitchesToThePickedMaster()
        Using ui As New Ui, frm = Opened()
            ' F8 opens the picker and the click does not return until the picker closes. A timer
            ' on the UI loop therefore picks radKeisyo and presses OK in every visible picker
            ' form.
            Dim tm As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler tm.Tick, Sub()
                                    For Each f In Application.OpenForms.OfType(Of CategoryPickerForm).Where(Function(x) x.Visible).ToList
                                        Ui.Find(Of RadioButton)(f, "radKeisyo").Checked = True
                                        Ui.Click(f, "btnOK")
                                    Next
                                End Sub
            Ui.Click(frm, "btnF8")
            ' Disposes the timer once the picker has closed, so it cannot act on pickers that
            ' later tests open.
            tm.Dispose()
            Ui.Wait(frm)
            Assert.That(Ui.Find(Of RadioButton)(frm, "radKeisyo").Checked, [Is].True)
            Assert.That(Ui.RowOf(Sheet(frm), 2, "M2K"), [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M21_ExcelListsTheUnits()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "M21Test.xlsx")
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radTani")
            ' The array is passed to the invoked method, so CreateKoumokuList fills the list in
            ' args(1), which is then handed to MakeExcel_Direct.
            Dim args() As Object = {AuxClassificationForm.enmTaisyo.Tani, New List(Of MstDef.gtypMstListKoumoku)}
            Ui.Invoke(frm, "CreateKoumokuList", args)
            Ui.Invoke(frm, "MakeExcel_Direct", args(1), path, "")
        End Using
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
            Dim ws = pkg.Workbook.Worksheets(1)
            Assert.That(ws.Cells(1, 1).Text & ws.Cells(1, 2).Text, [Is].EqualTo("単位コード単位名"))
            ' Rows 2 to the last used row hold the data, below the header row; each row is code
            ' followed by name.
            Assert.That(Enumerable.Range(2, ws.Dimension.End.Row - 1).Select(Function(r) ws.Cells(r, 1).Text & ws.Cells(r, 2).Text), Has.Some.EqualTo("M2A本"))
        End Using
    End Sub

    <Test>
    Public Sub M21_SupplierCategoryTickedForDeletionIsDeletedWithItsNameCleared()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "SupplierClassRadio")
            Dim sh = Sheet(frm), r As Integer = Ui.RowOf(sh, 2, "M21S")
            ' Clears the name and ticks delete; the row must still be deleted, even without a
            ' name.
            Edit(frm, r, 3, "")
            sh.Cells(r, 1).Value = True
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M41_SIRSK_BNR WHERE SIRSK_BNR_CD = 'M21S'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M21_RegisterRequiresAName()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radTani")
            ' An empty name gives only the required-name message, and the row is not stored.
            Assert.That(Register(frm, ui, "M2R", ""), [Is].EqualTo("単位名を入力して下さい。"))
            Assert.That(Val("SELECT COUNT(*) FROM M21_TANI WHERE TANI_CD = 'M2R'"), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub M21_RegisterRefusesACodeAlreadyStored()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radKeisyo")
            ' Inserts M2S after the grid has loaded, so only a check against the stored data can
            ' catch the duplicate.
            Sql("INSERT INTO M22_KEISYO (KAISYA_CD, KEISYO_CD, KEISYO_NM) VALUES ('0001', 'M2S', N'様')")
            Assert.That(Register(frm, ui, "M2S", "様"), Does.StartWith("指定されたｺｰﾄﾞは既に登録されています。"))
        End Using
    End Sub

    <Test>
    Public Sub M21_SecondItemCategoryIsStoredUnderItsParent()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "ProductClass2Radio")
            ' A second-level category needs a parent code, and the grid is loaded for it with
            ' DisplayButton before the entry row is used.
            Ui.Find(Of Control)(frm, "txtHinBnrCd1").Text = "M21P"
            Ui.Click(frm, "DisplayButton")
            Ui.Wait(frm)
            Dim msgs = Register(frm, ui, "M21Q", "二一子")
            Assert.That(Val("SELECT HIN_BNR_NM FROM M51_HIN_BNR WHERE HIN_BNR_KBN = '2' AND HIN_BNR_CD = 'M21Q' AND HIN_BNR_CD1 = 'M21P'"), [Is].EqualTo("二一子"), msgs)
        End Using
    End Sub

    <Test>
    Public Sub M21_DeliveryTypeNameIsUpdatedForItsKind()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radHaitatu")
            Edit(frm, Ui.RowOf(Sheet(frm), 2, "M2H"), 3, "急便")
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            ' Renaming M2H changes only the flag-0 row, whose counter goes from 0 to 1; M2R, with
            ' flag 1, keeps 返 and its counter of 1.
            Assert.That(Val("SELECT GROUP_CONCAT(HAIHEN_NM || HAIHEN_FL || CNTER) FROM M37_HAIHEN WHERE HAIHEN_CD LIKE 'M2%'"), [Is].EqualTo("急便01,返11"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M21_BillingDetailCategoryIsRenamed()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radSeiqMeiBnr")
            Edit(frm, Ui.RowOf(Sheet(frm), 2, "21"), 3, "二一改")
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            ' The counter reads 1 after a single rename.
            Assert.That(Val("SELECT SEIQ_MEI_BNR_NM || CNTER FROM M38_SEIQ_MEI_BNR WHERE SEIQ_MEI_BNR_NO = '21'"), [Is].EqualTo("二一改1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M21_ContactIsAddedOnceForItsCustomer()
        Using ui As New Ui, frm = Opened()
            Pick(frm, "radGotantou")
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "M21T"
            Ui.Click(frm, "btnHyoji_Gotantou")
            Ui.Wait(frm)
            Dim r As Integer = Sheet(frm).RowCount - 1
            ' Enters the customer code, contact code G1 (which already exists) and a name into the
            ' entry row.
            Edit(frm, r, 2, "M21T") : Edit(frm, r, 4, "G1") : Edit(frm, r, 5, "新担当")
            Ui.Click(frm, "btnF5") : Ui.Wait(frm)
            Assert.That(ui.Messages, Has.Some.StartWith("指定されたコード（得意先コード＋先方担当者コード）は既に登録されています。"))
            ' Corrects the same row to G2 and saves again; the row must then be stored once, with
            ' SIYO_KBN 1.
            Edit(frm, r, 4, "G2")
            Ui.Click(frm, "btnF5") : Ui.Wait(frm)
            Dim msgs = String.Join("|", ui.Messages)
            Assert.That(Val("SELECT GOTANTOU_NM || SIYO_KBN FROM M81_GOTANTOU WHERE TOKSK_CD = 'M21T' AND GOTANTOU_CD = 'G2'"), [Is].EqualTo("新担当1"), msgs)
        End Using
    End Sub

    <Test>
    Public Sub M21_ContactDeleteBoxStaysOpenWithTheDeleteRightAlone()
        ' Gives user 0001 a permission row for M21 with KYOKA_KBN 9, the "delete right alone" of
        ' the test name; the Finally block removes it so the other tests keep their default
        ' rights.
        Sql("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'M21', 9)")
        Try
            Using ui As New Ui, frm = Opened()
                Pick(frm, "radGotantou")
                Ui.Find(Of Control)(frm, "txtTokskCd").Text = "M21T"
                Ui.Click(frm, "btnHyoji_Gotantou")
                Ui.Wait(frm)
                Dim sh = Sheet(frm)
                ' Column 1, the delete tick box of contact G1, must remain editable.
                Assert.That(SpdComm.GetCellState_Editable(sh, Ui.RowOf(sh, 4, "G1"), 1), [Is].True, String.Join("|", ui.Messages))
            End Using
        Finally
            Sql("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND PG_ID = 'M21'")
        End Try
    End Sub

    <Test>
    Public Sub M21_UnitDeleteBoxStaysOpenWithTheDeleteRightAlone()
        Sql("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'M21', 9)")
        Try
            Using ui As New Ui, frm = Opened()
                Pick(frm, "radTani")
                Dim sh = Sheet(frm)
                Assert.That(SpdComm.GetCellState_Editable(sh, Ui.RowOf(sh, 2, "M2A"), 1), [Is].True)
            End Using
        Finally
            Sql("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND PG_ID = 'M21'")
        End Try
    End Sub

    <Test>
    Public Sub M21_ReturnKindTickedForDeletionIsDeletedFromItsOwnKind()
        ' Two rows share code R21, with flags 0 and 1.
        Sql("INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_CD, HAIHEN_FL, HAIHEN_NM, SIYO_KBN, CNTER) VALUES ('0001', 'R21', 0, N'便二', 1, 0), ('0001', 'R21', 1, N'返二', 1, 0)")
        Using ui As New Ui, frm = Opened()
            Pick(frm, "ReturnClassRadio")
            Dim sh = Sheet(frm)
            sh.Cells(Ui.RowOf(sh, 2, "R21"), 1).Value = True
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            ' Ticking R21 on the return-kind grid deletes only the flag-1 row, so only flag 0
            ' remains.
            Assert.That(Val("SELECT GROUP_CONCAT(HAIHEN_FL) FROM M37_HAIHEN WHERE HAIHEN_CD = 'R21'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M21_ReturnKindListHasItsCodeAndNameColumns()
        Using ui As New Ui, frm = Opened()
            Dim args() As Object = {AuxClassificationForm.enmTaisyo.ReturnType, New List(Of MstDef.gtypMstListKoumoku)}
            Ui.Invoke(frm, "CreateKoumokuList", args)
            Dim cols = CType(args(1), List(Of MstDef.gtypMstListKoumoku))
            ' The first two columns of the return-kind list map to HAIHEN_CD and HAIHEN_NM with
            ' these headings.
            Assert.That(cols(0).JpnColNm & cols(0).SqlColNm & cols(1).JpnColNm & cols(1).SqlColNm, [Is].EqualTo("返却区分コードHAIHEN_CD返却区分名HAIHEN_NM"))
        End Using
    End Sub

    <Test>
    Public Sub M21_ExcelListsTheReturnKinds()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "M21ReturnTest.xlsx")
        IO.File.Delete(path)
        Using ui As New Ui, frm = Opened()
            Pick(frm, "ReturnClassRadio")
            Dim cols As New List(Of MstDef.gtypMstListKoumoku)
            Dim rec As New MstDef.gtypMstListKoumoku
            ' Each column definition is built with Initialize followed by its code/name field,
            ' heading and Excel text format.
            rec.Initialize() : rec.JpnColNm = "コード" : rec.SqlColNm = "HAIHEN_CD" : rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : cols.Add(rec)
            rec.Initialize() : rec.JpnColNm = "名称" : rec.SqlColNm = "HAIHEN_NM" : rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : cols.Add(rec)
            Dim args() As Object = {cols, path, ""}
            Ui.Invoke(frm, "MakeExcel_Direct", args)
            ' args(2) is used as the failure message, so any text MakeExcel_Direct returns there
            ' is shown.
            Assert.That(IO.File.Exists(path), [Is].True, CStr(args(2)))
        End Using
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
            Dim ws = pkg.Workbook.Worksheets(1)
            Dim rows = Enumerable.Range(2, ws.Dimension.End.Row - 1).Select(Function(r) ws.Cells(r, 1).Text & ws.Cells(r, 2).Text).ToList
            ' With the return-kind master picked, the workbook lists M2R (flag 1) and leaves out
            ' the flag-0 row M2H.
            Assert.That(rows, Has.Some.EqualTo("M2R返"))
            Assert.That(rows, Has.None.EqualTo("M2H便"))
        End Using
    End Sub

    <Test>
    Public Sub M21_LastUnitIsDeletedWithTheDeleteRightAlone()
        ' ZZ1 sorts after every other unit code, so it lands in the last grid row, as the first
        ' assertion checks.
        Sql("INSERT INTO M21_TANI (KAISYA_CD, TANI_CD, TANI_NM) VALUES ('0001', 'ZZ1', N'末')",
            "INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'M21', 9)")
        Try
            Using ui As New Ui, frm = Opened()
                Pick(frm, "radTani")
                Dim sh = Sheet(frm)
                Assert.That(Ui.RowOf(sh, 2, "ZZ1"), [Is].EqualTo(sh.RowCount - 1))
                ' Ticks delete on that last row, which must be deleted even though it sits where
                ' the entry row normally is.
                sh.Cells(sh.RowCount - 1, 1).Value = True
                Ui.Click(frm, "btnF5")
                Ui.Wait(frm)
                Assert.That(Val("SELECT COUNT(*) FROM M21_TANI WHERE TANI_CD = 'ZZ1'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
            End Using
        Finally
            Sql("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND PG_ID = 'M21'")
        End Try
    End Sub
End Class
