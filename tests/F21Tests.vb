Imports NUnit.Framework
Imports OfficeOpenXml

''' <summary>Journal creation F21: the journal import file of a period's slips, its history, the list and the description setting.</summary>
<TestFixture>
Public Class F21Tests
    ''' <summary>
    ''' Runs once for the fixture, so these rows stay for all its tests. The two C81_YAYOI rows give
    ''' DENKU_CD Y21 and Y22 the account names that appear in the fifth and eleventh fields of the
    ''' expected journal lines. T21's YAYOI_HJO value follows whichever side holds 売掛金: it is the
    ''' sixth field on the sales line and the twelfth on the receipt line.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Masters()
        TestServer.Login("F21")
        Sql("INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, KARI_KMK, KASI_KMK) VALUES ('0001', 'Y21', N'売掛金', N'売上高')",
            "INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, KARI_KMK, KASI_KMK) VALUES ('0001', 'Y22', N'現金', N'売掛金')",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, YAYOI_HJO) VALUES ('0001', 'T21', N'二一商事', N'二一', N'二一補助')")
    End Sub

    ''' <summary>A sales slip and a receipt of 2026/12 not yet transferred, and no earlier run.</summary>
    <SetUp>
    Public Sub Slips()
        ' Runs before each test. Clearing C33_KOUSIN leaves the F10 test exactly one history row.
        ' Deleting and reinserting both slips undoes the TENSO_FL that an earlier F5 set. The
        ' receipt's 11000 equals the sales slip's KIN 10000 plus ZEI 1000, and both slips are
        ' dated inside 2026/12.
        Sql("DELETE FROM C33_KOUSIN", "DELETE FROM D11_URI_HD WHERE DATA_NO = 921001", "DELETE FROM D12_URI_BD WHERE DATA_NO = 921001",
            "DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 921002", "DELETE FROM D72_NYUKN_BD WHERE DATA_NO = 921002",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, KEIJO_FL, TEKI_NM) VALUES ('0001', 921001, 921001, '20261203', 'T21', 1, N'足場一式')",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEI) VALUES ('0001', 921001, 1, 1, 'Y21', 10000, 1000)",
            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 921002, 921002, '20261220', 'T21')",
            "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN) VALUES ('0001', 921002, 1, 1, 'Y22', 11000)")
    End Sub

    ''' <summary>
    ''' Showing the form and pumping pending messages once lets its load-time handlers run before a
    ''' test looks up its controls.
    ''' </summary>
    Private Shared Function Open() As FRM_F21_001
        Dim frm As New FRM_F21_001
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>F5 for 2026/12, saving under the name the form proposes; returns the journal file's lines.</summary>
    Private Shared Function Run(ByVal frm As FRM_F21_001) As String()
        ' The period 2026/12/01 to 2026/12/31 covers both slips (12/03 and 12/20). The F10 test
        ' expects these two dates back in the history row.
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtDenYmd_Fr").Value = #12/1/2026#
        Ui.Find(Of Ctl_GcColorDate)(frm, "txtDenYmd_To").Value = #12/31/2026#
        ' F5 opens the save dialog and does not return until it closes, so the dialog is answered
        ' from a form timer, whose ticks still arrive inside the dialog's message loop. Disposing
        ' the timer at End Using stops the ticks once F5 has returned.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub() Answer("出力先txtファイルの指定", Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick())
            t.Start()
            Ui.Click(frm, "btnF5")
        End Using
        ' The written file's path is read by reflection from the shared field
        ' g_sSiwakeTxt_FullPath of MDL_F21_001, hence GetValue(Nothing). The lines are decoded as
        ' Shift_JIS so the Japanese account names compare equal to the expected strings.
        Dim path As String = CStr(GetType(FRM_F21_001).Assembly.GetType("MiteRio.MDL_F21_001").GetField("g_sSiwakeTxt_FullPath").GetValue(Nothing))
        Return IO.File.ReadAllLines(path, Text.Encoding.GetEncoding("shift_jis"))
    End Function

    ''' <summary>
    ''' Matches a visible open form by exact title; ticks that come before the dialog appears, or
    ''' after it has closed, find nothing and do nothing.
    ''' </summary>
    Private Shared Sub Answer(ByVal title As String, ByVal act As Action(Of Form))
        Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = title AndAlso x.Visible)
        If f IsNot Nothing Then act(f)
    End Sub

    ''' <summary>
    ''' Exactly two lines are expected, the sales slip before the receipt. The sales line carries
    ''' 10000 with tax 1000 on both sides, and the receipt carries 11000 with tax 0. After the run,
    ''' the sales header's TENSO_FL must read 1.
    ''' </summary>
    <Test>
    Public Sub F5_WritesTheJournalRowsOfThePeriodsSlips()
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As FRM_F21_001 = Open()
            Assert.That(Run(frm), [Is].EqualTo({
                "2000,921001,,2026/12/03,売掛金,二一補助,,,10000,1000,売上高,,,,10000,1000,売上 No.921001,,,0,,,,,no",
                "2000,921002,,2026/12/20,現金,,,,11000,0,売掛金,二一補助,,,11000,0,入金 No.921002,,,0,,,,,no"}))
            Assert.That(ui.Messages, Has.Some.StartsWith("仕訳作成処理を完了しました。"))
            Dim ds As New DataSet
            gcnnMain.ExecuteAdapter("SELECT TENSO_FL FROM D11_URI_HD WHERE DATA_NO = 921001", ds)
            Assert.That(CInt(ds.Tables(0).Rows(0)(0)), [Is].EqualTo(1))
        End Using
    End Sub

    ''' <summary>
    ''' The history is read from a new FRM_F21_002 once the first form has been disposed. Because
    ''' setup cleared C33_KOUSIN, the single run made here must be its only row, with the period
    ''' that Run entered in columns 4 and 5.
    ''' </summary>
    <Test>
    Public Sub F10_HistoryListsTheRun()
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As FRM_F21_001 = Open()
            Run(frm)
            ui.CloseForms.Add("FRM_F21_002")
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Member("弥生仕訳作成－仕訳作成履歴参照"))
        End Using
        Using hist As New FRM_F21_002
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(hist, "spd1").ActiveSheet
            Assert.That(sh.RowCount, [Is].EqualTo(1))
            Assert.That({sh.Cells(0, 1).Text, sh.Cells(0, 4).Text, sh.Cells(0, 5).Text, sh.Cells(0, 7).Text, sh.Cells(0, 8).Text},
                        [Is].EqualTo({"未転記分", "2026/12/01", "2026/12/31", "伝票転記", "伝票転記"}))
        End Using
    End Sub

    ''' <summary>
    ''' Deleting the workbook first means the file opened below can only be the one this press of
    ''' F11 wrote. The expected cells put the sales line's two accounts in E5 and E6, the receipt
    ''' line's first account in E7 and its description in J7.
    ''' </summary>
    <Test>
    Public Sub F11_PrintsTheJournalList()
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As FRM_F21_001 = Open()
            Run(frm)
            Dim saved As String = IO.Path.Combine(gstrMyTmpDirNm, "弥生仕訳作成.xlsx")
            IO.File.Delete(saved)
            ui.CloseForms.Add("FRM_COM01_Preview")
            Ui.Click(frm, "btnF11")
            Using pkg As New ExcelPackage(New IO.FileInfo(saved))
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                Assert.That({ws.Cells("E5").Text, ws.Cells("E6").Text, ws.Cells("E7").Text, ws.Cells("J7").Text}, [Is].EqualTo({"売掛金", "売上高", "現金", "入金 No.921002"}))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Choosing radTekiNm in the description dialog is expected to put the sales header's TEKI_NM,
    ''' 足場一式, into the first journal line right after the second 10000,1000 pair. That is where the
    ''' F5 test expects 売上 No.921001. The choice must carry over to the later Run on the same form.
    ''' </summary>
    <Test>
    Public Sub F21_003_OkPutsTheSlipsDescriptionInTheFile()
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As FRM_F21_001 = Open()
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub() Answer("弥生仕訳作成－摘要内容選択", Sub(f)
                                                                        Ui.Find(Of RadioButton)(f, "radTekiNm").Checked = True
                                                                        Ui.Click(f, "btnOK")
                                                                    End Sub)
                t.Start()
                Ui.Click(frm, "btnUriTekiyou")
            End Using
            Assert.That(Run(frm)(0), Does.Contain(",10000,1000,足場一式,"))
        End Using
    End Sub

    ''' <summary>
    ''' No period is entered and no answer is set, so F5 is expected to stop with the period message
    ''' before any save dialog opens.
    ''' </summary>
    <Test>
    Public Sub F5_WithoutAPeriodGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_F21_001 = Open()
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, Has.Member("出力期間を入力して下さい。"))
        End Using
    End Sub
End Class
