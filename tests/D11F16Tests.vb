Imports System.Reflection
Imports NUnit.Framework

''' <summary>Entry slips on the shipped data of db/init.sql: its delivery classes and input date range, and D11's header totals as F16 lists them.</summary>
<TestFixture>
Public Class D11F16Tests
    ''' <summary>
    ''' Flags for reading the form's private instance fields by reflection.
    ''' </summary>
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, GENKAKE_FL, SIME_TYPE, TAX_PROC_FL, KAISYU_CD_TUDO) VALUES ('0001', 'T33', N'三三商事', N'三三', 'T33', 1, 1, 2, 1, '01')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H33A', N'単管', '001', 'A2', 1), ('0001', 'H33B', N'クランプ', '001', 'A2', 1)")
    End Sub

    <OneTimeTearDown>
    Public Sub LogBackIn()
        ' D11Slip logs in as D11 and the list test as F16, so the login is reset for later
        ' fixtures.
        TestServer.Login()
    End Sub

    ''' <summary>D11's F8 and cost-only button start on the company's first sales slip, which D11FormTests expects to be its own.</summary>
    <OneTimeTearDown>
    Public Sub RemoveSlips()
        ' Lines first, since their subquery finds the slips through the headers.
        Sql("DELETE FROM D12_URI_BD WHERE DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE TOKSK_CD = 'T33')",
            "DELETE FROM D11_URI_HD WHERE TOKSK_CD = 'T33'")
    End Sub

    ''' <summary>D11, F7 and T33, lines 2 x H33A at 500 and 3 x H33B at 200 typed (the second struck out when asked), F5: the new slip's DATA_NO.</summary>
    Private Shared Function D11Slip(ByVal ui As Ui, ByVal strikeSecond As Boolean) As String
        ' Logged in as D11 on each call, since the F16 test switches to F16 afterwards.
        TestServer.Login("D11")
        Using frm As New FRM_D11_001
            frm.Show() : Application.DoEvents()
            Ui.Click(frm, "btnF7")
            Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, "txtTokskCd")
            ' The text is set directly, so Modified is set by hand and Enter is sent as a key
            ' press would send it.
            t.Text = "T33" : t.Modified = True : D11FormTests.Key(t, Keys.Enter)
            ' r is the sheet row where a line's record starts, and the second line starts at row
            ' 2; fields 3, 7 and 18 take item, quantity and price.
            D11FormTests.Cell(frm, 0, 3, "H33A") : D11FormTests.Cell(frm, 0, 7, 2) : D11FormTests.Cell(frm, 0, 18, 500)
            D11FormTests.Cell(frm, 2, 3, "H33B") : D11FormTests.Cell(frm, 2, 7, 3) : D11FormTests.Cell(frm, 2, 18, 200)
            If strikeSecond Then
                ' Field 0 of the grid layout is the strike-out box; its cell is the record's row
                ' plus Dan, in column Retu.
                Dim del As SpdComm2.gtypSpdFldInfo = CType(GetType(FRM_D11_001).GetField("m_SpdInfo", F).GetValue(frm), SpdComm2.gtypSpdInfo).Fld(0)
                Ui.Sheet(frm, "spd1").Cells(2 + del.Dan, del.Retu).Value = True
                ' The form's click handler is then invoked directly on that same cell.
                Ui.Invoke(frm, "spd1_ButtonClicked", Ui.Find(Of Control)(frm, "spd1"), New FarPoint.Win.Spread.EditorNotifyEventArgs(2 + del.Dan, del.Retu))
            End If
            D11FormTests.F5(ui, frm)
        End Using
        ' The newest T33 slip is the one just saved.
        Return Val("SELECT MAX(DATA_NO) FROM D11_URI_HD WHERE TOKSK_CD = 'T33'")
    End Function

    <Test>
    Public Sub D11_TypedLinesSaveTheSlipTotalAndLineCountInTheHeader()
        Using ui As New Ui
            Dim no As String = D11Slip(ui, False), struck As String = D11Slip(ui, True)
            Dim totals As Func(Of String, String) = Function(n) Val("SELECT CAST(TOTAL_KIN AS INT) || ':' || LINE_CNT FROM D11_URI_HD WHERE DATA_NO = " & n)
            Assert.That(Val("SELECT GROUP_CONCAT(HIN_CD || ':' || HAIT_KBN, ' ') FROM D12_URI_BD WHERE HIN_CD LIKE 'H33%' AND DATA_NO = " & no), [Is].EqualTo("H33A:1000 H33B:1000"), String.Join("|", ui.Messages))
            ' 2 x 500 + 3 x 200 = 1600, plus 10% is 1760 over 2 lines; with the second line
            ' struck, 1000 plus 100 is 1100 over 1 line.
            Assert.That(totals(no) & " " & totals(struck), [Is].EqualTo("1760:2 1100:1"))
        End Using
    End Sub

    <Test>
    Public Sub F16_ListsTheShippedRangesSlipsWithTickBoxesAndDeletesTheTickedOnly()
        Dim saved As String
        Using ui As New Ui
            saved = D11Slip(ui, False)
        End Using
        ' Two slips written by hand, with DATA_NO equal to DEN_NO, dated 31 March and 1 April
        ' 2020.
        For Each s As String() In {({"933001", "20200331"}), ({"933002", "20200401"})}
            Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, JIGYOU_CD, TOTAL_KIN, LINE_CNT, CHG_YMD) VALUES ('0001', " & s(0) & ", " & s(0) & ", '" & s(1) & "', '" & s(1) & "', 'T33', 'T33', '01', 500, 1, '2026-01-20 10:00:00')",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, MEI_SEQ, GYO_SYU_FL, HIN_NM1, KIN) VALUES ('0001', " & s(0) & ", 1, 1, 0, N'単管', 500)")
        Next
        TestServer.Login("F16")
        Using ui As New Ui, frm As BatchDeleteForm = F16F71Tests.Search("radUri", "20200101", "20991231")
            Dim nos As String() = {Val("SELECT DEN_NO FROM D11_URI_HD WHERE DATA_NO = " & saved), "933001", "933002"}
            ' Rows are "|"-joined cells with the slip number first; only this test's three slips
            ' are kept.
            Dim rows As List(Of String) = F16F71Tests.Rows(frm).Where(Function(r) nos.Contains(r.Split("|"c)(0))).ToList
            Assert.That(rows, Has.Count.EqualTo(3), String.Join(",", ui.Messages))
            ' A row ending in "|" has an empty message column and can be ticked for deletion: the
            ' saved slip and 933002.
            Assert.That(rows.Where(Function(r) r.EndsWith("|")).Select(Function(r) r.Split("|"c)(0)), [Is].EquivalentTo({nos(0), nos(2)}))
            ' 933001 carries the message that it lies outside the input date range and cannot be
            ' deleted.
            Assert.That(rows, Has.Some.StartsWith("933001|").And.EndsWith("|入力可能年月日範囲外のため削除できません"))
            ' The saved slip shows its 2 lines and its 1,760 total.
            Assert.That(rows, Has.Some.StartsWith(nos(0) & "|").And.Contains("|2|1,760|"))
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spd1")
            ' Only 933002 is ticked, then deleted with F5.
            Dim r2 As Integer = Ui.RowOf(sh, 1, "933002")
            sh.Cells(r2, 0).Value = True
            Ui.Invoke(frm, "spd1_ButtonClicked", Ui.Find(Of Control)(frm, "spd1"), New FarPoint.Win.Spread.EditorNotifyEventArgs(r2, 0))
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        ' Only 933002 is gone; 933001 and the unticked saved slip remain.
        Assert.That(Val("SELECT GROUP_CONCAT(DATA_NO, ' ') FROM (SELECT DATA_NO FROM D11_URI_HD WHERE TOKSK_CD = 'T33' AND DATA_NO IN (" & saved & ", 933001, 933002) ORDER BY DATA_NO)"),
                    [Is].EqualTo(saved & " 933001"))
    End Sub
End Class
