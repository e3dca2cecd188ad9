Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The staff master M29 and the warehouse master M50 through their own forms.</summary>
<TestFixture>
Public Class M29M50Tests
    ''' <summary>
    ''' Every grid test works on this sheet: the ActiveSheet of the FpSpread named spdMaster. It
    ''' follows whichever sheet the form has made active, as the F8 test shows with Jigyo.
    ''' </summary>
    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        Return Ui.Find(Of FpSpread)(frm, "spdMaster").ActiveSheet
    End Function

    ''' <summary>
    ''' Runs once before the fixture's tests, so all seed rows are shared. The A codes are only
    ''' read, the U codes renamed and the D codes deleted, so no test depends on another's order.
    ''' Department B29 goes in first because all three staff rows carry BUKA_CD B29.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("M29")
        Sql("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD) VALUES ('0001', 'B29', N'二九部', N'二九', '01')",
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, SIYO_KBN) VALUES ('0001', 'T29A', N'二九太郎', N'太郎', 'B29', 1), ('0001', 'T29U', N'更新前', N'前', 'B29', 1), ('0001', 'T29D', N'削除', N'削', 'B29', 1)",
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S50A', N'五十倉庫', N'五十', 1, 1), ('0001', 'S50U', N'旧倉庫', N'旧', 1, 1), ('0001', 'S50D', N'消す倉庫', N'消', 1, 1)")
    End Sub

    <Test>
    Public Sub M29_ListShowsTheStaffWithTheirDepartment()
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            Dim sh = Sheet(frm), r As Integer = Ui.RowOf(sh, 4, "T29A")
            ' A negative row means the code was not found in that column, and the joined
            ' ui.Messages become the failure text.
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            ' Traced from the seed, column 3 gives BUKA_RM of B29, column 5 the TAN_NM of T29A and
            ' column 11 the text shown for SIYO_KBN 1, joined as 二九|二九太郎|使用する.
            Assert.That(sh.Cells(r, 3).Text & "|" & sh.Cells(r, 5).Text & "|" & sh.Cells(r, 11).Text, [Is].EqualTo("二九|二九太郎|使用する"))
        End Using
    End Sub

    <Test>
    Public Sub M29_F8ThenRegisterWritesANewOffice()
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            Ui.Click(frm, "btnF8")
            ' After F8 the last row of the Jigyo sheet serves as the entry row. The result is then
            ' read from M20_JIGYOUSYO, not M29_TANTO.
            Dim sh = Sheet(frm), r As Integer = sh.RowCount - 1
            Assert.That(sh.SheetName, [Is].EqualTo("Jigyo"))
            sh.Cells(r, 2).Text = "29"
            sh.Cells(r, 3).Text = "二九事業所"
            Ui.Click(frm, "btnF5")
            Assert.That(Val("SELECT JIGYOU_NM FROM M20_JIGYOUSYO WHERE JIGYOU_CD = '29'"), [Is].EqualTo("二九事業所"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M29_RegisterUpdatesAChangedName()
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            Dim sh = Sheet(frm)
            sh.Cells(Ui.RowOf(sh, 4, "T29U"), 5).Text = "更新後"
            Ui.Click(frm, "btnF5")
            ' The seed leaves CNTER unset, so joining it with TAN_NM also requires CNTER to read 1
            ' after this single save.
            Assert.That(Val("SELECT TAN_NM || CNTER FROM M29_TANTO WHERE TAN_CD = 'T29U'"), [Is].EqualTo("更新後1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M29_RegisterDeletesATickedRow()
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            Dim sh = Sheet(frm)
            sh.Cells(Ui.RowOf(sh, 4, "T29D"), 1).Value = True
            Ui.Click(frm, "btnF5")
            Assert.That(Val("SELECT COUNT(*) FROM M29_TANTO WHERE TAN_CD = 'T29D'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M29_RegisterRequiresAName()
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            Dim sh = Sheet(frm)
            ' Only a code goes into the last row and the name stays empty. Messages must equal a
            ' one-element array, so any extra message also fails.
            sh.Cells(sh.RowCount - 1, 4).Text = "T29R"
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].EqualTo({"担当者名を入力して下さい。"}))
            Assert.That(Val("SELECT COUNT(*) FROM M29_TANTO WHERE TAN_CD = 'T29R'"), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub M29_ExcelWritesTheListedStaff()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "M29Test.xlsx")
        Using ui As New Ui, frm As FRM_M29_001 = Ui.Shown(Of FRM_M29_001)("M29")
            ' MakeExcel is called by name with the target path and reports success as an empty
            ' string.
            Assert.That(Ui.Invoke(frm, "MakeExcel", path), [Is].EqualTo(""))
        End Using
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
            Dim ws = pkg.Workbook.Worksheets(1)
            Assert.That(ws.Cells(1, 3).Text, [Is].EqualTo("担当者コード"))
            ' Range(2, End.Row - 1) yields rows 2 through End.Row (End.Row 5 gives 2, 3, 4, 5),
            ' skipping the header row. Columns 3 and 4 of some row must join to T29A二九太郎.
            Assert.That(Enumerable.Range(2, ws.Dimension.End.Row - 1).Select(Function(r) ws.Cells(r, 3).Text & ws.Cells(r, 4).Text), Has.Some.EqualTo("T29A二九太郎"))
        End Using
    End Sub

    <Test>
    Public Sub M50_ListShowsWarehousesWithTheirKind()
        Using ui As New Ui, frm As FRM_M50_001 = Ui.Shown(Of FRM_M50_001)("M50")
            ' M50 searches column 2, not column 4 as in M29. Columns 3, 12 and 15 give SOUKO_NM
            ' and the texts for SOUKO_KBN 1 and SIYO_KBN 1.
            Dim sh = Sheet(frm), r As Integer = Ui.RowOf(sh, 2, "S50A")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            Assert.That(sh.Cells(r, 3).Text & "|" & sh.Cells(r, 12).Text & "|" & sh.Cells(r, 15).Text, [Is].EqualTo("五十倉庫|自社|使用する"))
        End Using
    End Sub

    ''' <summary>Opens the single-record panel with F8, enters the code and returns the messages after F5.</summary>
    Private Shared Function Kobetu(ByVal cd As String, ByVal nm As String) As List(Of String)
        Using ui As New Ui, frm As FRM_M50_001 = Ui.Shown(Of FRM_M50_001)("M50")
            Ui.Click(frm, "btnF8")
            Ui.Find(Of Control)(frm, "txtCd").Text = cd
            ' Setting Text from code does not raise Validated, which WinForms raises only when
            ' focus leaves the control. The handler is therefore invoked directly, with the form
            ' as sender.
            Ui.Invoke(frm, "txtCd_Validated", frm, EventArgs.Empty)
            Dim txt = Ui.Find(Of TextBox)(frm, "txtNm1")
            txt.Text = nm
            ' Modified is set by hand so the name counts as changed input, as after typing.
            txt.Modified = True
            ' With an empty nm, both the name and txtRm stay empty.
            Ui.Find(Of Control)(frm, "txtRm").Text = nm
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Return ui.Messages
        End Using
    End Function

    <Test>
    Public Sub M50_RegisterWritesANewWarehouse()
        Dim msgs = Kobetu("S50N", "新倉庫")
        ' Kobetu enters neither SOUKO_KBN nor SOUKO_COLOR, yet the expected 新倉庫1255,255,255
        ' requires kind 1 and color 255,255,255 on the new row.
        Assert.That(Val("SELECT SOUKO_NM || SOUKO_KBN || SOUKO_COLOR FROM M50_SOUKO WHERE SOUKO_CD = 'S50N'"), [Is].EqualTo("新倉庫1255,255,255"), String.Join("|", msgs))
    End Sub

    <Test>
    Public Sub M50_RegisterUpdatesAWarehouse()
        ' S50U exists from the setup, so the same Kobetu path must update instead of insert.
        Dim msgs = Kobetu("S50U", "新名")
        Assert.That(Val("SELECT SOUKO_NM FROM M50_SOUKO WHERE SOUKO_CD = 'S50U'"), [Is].EqualTo("新名"), String.Join("|", msgs))
    End Sub

    <Test>
    Public Sub M50_RegisterRequiresAName()
        ' Has.Some lets other messages accompany this one, unlike the exact match in the M29 test.
        Assert.That(Kobetu("S50R", ""), Has.Some.EqualTo("倉庫名を入力して下さい。"))
        Assert.That(Val("SELECT COUNT(*) FROM M50_SOUKO WHERE SOUKO_CD = 'S50R'"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub M50_RegisterDeletesATickedWarehouse()
        Using ui As New Ui, frm As FRM_M50_001 = Ui.Shown(Of FRM_M50_001)("M50")
            Dim sh = Sheet(frm)
            sh.Cells(Ui.RowOf(sh, 2, "S50D"), 1).Value = True
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M50_SOUKO WHERE SOUKO_CD = 'S50D'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub
End Class
