Imports FarPoint.Win.Spread
Imports NUnit.Framework

''' <summary>Entry grids of D11, D06 and D01: Enter after a new line's product code goes on to 品名, then to 数量, which stays in view.</summary>
<TestFixture>
Public Class EntryGridTests
    <OneTimeSetUp>
    Public Sub Data()
        ' Logs in as D11 for all three cases. Each case gets its own two products, coded Q plus
        ' the program id plus A or B, so the final LIKE filter counts only that case's lines.
        TestServer.Login("D11")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIME_TYPE, TAX_PROC_FL, KAISYU_CD_TUDO, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T38G', N'三八商事', N'三八', 'T38G', 0, 0, '', 1, 1)")
        For Each pg As String In {"D11", "D06", "D01"}
            Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'Q" & pg & "A', N'三八単管', '001', 'A2', 1), ('0001', 'Q" & pg & "B', N'三八支柱', '001', 'A2', 1)")
        Next
    End Sub

    Private Shared Function Opened(ByVal pg As String, ByVal ui As Ui) As Form
        ' D06 and D01 open through their own fixtures' helpers; every other id opens FRM_D11_001
        ' under that id.
        If pg = "D06" Then Return D06FormTests.D06(ui)
        If pg = "D01" Then Return D01Tests.Shown()
        Return Ui.Shown(Of FRM_D11_001)(pg)
    End Function

    <TestCase("D11", "D12_URI_BD"), TestCase("D06", "D07_JYU_BD"), TestCase("D01", "D02_MIT_BD")>
    Public Sub EnterAfterTheProductCodeGoesToTheNameThenTheQuantity(ByVal pg As String, ByVal lineTable As String)
        Try
            Using ui As New Ui, frm As Form = Opened(pg, ui)
                Ui.Click(frm, "btnF7")
                Dim toksk As Control = InputTests.Focused(Of Control)(frm, "txtTokskCd")
                InputTests.Type(toksk, "T38G")
                InputTests.Key(toksk, Keys.Enter)
                Dim spd As FpSpread = Ui.Find(Of FpSpread)(frm, "spd1")
                ' m_SpdInfo is the form's private grid layout. One logical line spans DanSuu sheet
                ' rows, and each field sits at row Dan within its line and at column Retu.
                Dim info As SpdComm2.gtypSpdInfo = CType(frm.GetType.GetField("m_SpdInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), SpdComm2.gtypSpdInfo)
                Dim at = Function(line As Integer, nm As String) info.Fld.Where(Function(f) f.Nm = nm).Select(Function(f) {line * info.DanSuu + f.Dan, f.Retu}).First
                ' Each entry is the product suffix, the quantity and the unit price. The expected
                ' amounts are 15 x 500 = 7500 and 20 x 120 = 2400.
                Dim lines()() As String = {New String() {"A", "15", "500"}, New String() {"B", "20", "120"}}
                For line As Integer = 0 To 1
                    Dim ln() As String = lines(line), code() As Integer = at(line, "HIN_CD"), sur() As Integer = at(line, "SUR"), tanka() As Integer = at(line, "TANKA")
                    InputTests.TypeInCell(frm, spd, code(0), code(1), "Q" & pg & ln(0))
                    ' Adds the collected dialog texts to the failure message.
                    Assert.That({spd.ActiveSheet.ActiveRowIndex, spd.ActiveSheet.ActiveColumnIndex}, [Is].EqualTo(at(line, "HIN_NM1")), "品名 " & String.Join("|", ui.Messages))
                    InputTests.Key(InputTests.Focused(frm), Keys.Enter)
                    Assert.That({spd.ActiveSheet.ActiveRowIndex, spd.ActiveSheet.ActiveColumnIndex}, [Is].EqualTo(sur), "数量")
                    Dim cell As Rectangle = spd.GetCellRectangle(0, 0, sur(0), sur(1))
                    ' The quantity cell counts as in view when its left edge is not left of the
                    ' previous column's right edge and its right edge lies within the grid's
                    ' client width.
                    Assert.That(cell.X >= spd.GetCellRectangle(0, 0, sur(0), sur(1) - 1).Right AndAlso cell.Right <= spd.ClientSize.Width, [Is].True, "数量 in view")
                    InputTests.Type(InputTests.Focused(frm), ln(1))
                    InputTests.Key(InputTests.Focused(frm), Keys.Enter)
                    InputTests.TypeInCell(frm, spd, tanka(0), tanka(1), ln(2))
                Next
                ' Answers Yes to any question F5 asks, so saving goes ahead.
                ui.Answer = DialogResult.Yes
                Ui.Click(frm, "btnF5")
                D01Tests.Wait(frm)
                ' CAST to INT drops any decimals so the amounts compare as whole numbers. The A
                ' line must come out before the B line.
                Assert.That(Val("SELECT GROUP_CONCAT(HIN_CD || ':' || CAST(SUR AS INT) || ':' || CAST(KIN AS INT), ' ') FROM " & lineTable & " WHERE HIN_CD LIKE 'Q" & pg & "%'"),
                            [Is].EqualTo("Q" & pg & "A:15:7500 Q" & pg & "B:20:2400"), String.Join("|", ui.Messages))
            End Using
        Finally
            ' Kept in Finally so a failed case still frees the id for the next case.
            FK01_FncClear_PGID(pg, "") ' off the running programs' list, as the program's exit does
        End Try
    End Sub
End Class
