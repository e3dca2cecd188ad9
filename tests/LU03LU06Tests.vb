Imports NUnit.Framework

''' <summary>The estimate and order detail reports LU03 and LU06 through their own forms.</summary>
<TestFixture>
Public Class LU03LU06Tests
    ''' <summary>
    ''' Runs once before every test in the fixture, so these rows are shared by all of them. It adds
    ''' customer T36, slip class D36, estimates 3601 and 3602 (MIT_STATE 1 and 10) and orders 3611
    ''' and 3612 (GENKAKE_FL 1 and 2), each with one line of item 三六足場. The settings tests rely on
    ''' each pair differing in that flag, because their filters keep one member of the pair and drop
    ''' the other.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LU03")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T36', N'三六商事', N'三六')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM) VALUES ('0001', 'D36', N'レンタル')",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD, MIT_STATE) VALUES ('0001', 3601, 3601, '20261201', 'T36', 1), ('0001', 3602, 3602, '20261202', 'T36', 10)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, DENKU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 3601, 1, 1, 'H36', N'三六足場', 'D36', 0, 2, 1500, 3000, 3000), ('0001', 3602, 1, 1, 'H36', N'三六足場', 'D36', 0, 1, 700, 700, 700)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD, GENKAKE_FL) VALUES ('0001', 3611, 3611, '20261201', 'T36', 1), ('0001', 3612, 3612, '20261202', 'T36', 2)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, DENKU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 3611, 1, 1, 'H36', N'三六足場', 'D36', 0, 2, 1500, 3000, 3000), ('0001', 3612, 1, 1, 'H36', N'三六足場', 'D36', 0, 1, 700, 700, 700)")
    End Sub

    ''' <summary>Opens the program's form and aggregates December 2026, or the given period.</summary>
    Private Shared Function Searched(Of T As Form)(ByVal pgId As String, Optional ByVal fr As String = "20261201", Optional ByVal too As String = "20261231") As T
        ' Opens the form for the program id, types both ends of the period as yyyyMMdd text and
        ' presses btnSearch. The form is returned still open, so callers hold it in a Using block.
        ' The default period covers the fixture's slips dated 20261201 and 20261202.
        Dim frm As T = Ui.Shown(Of T)(pgId)
        Ui.Find(Of Control)(frm, "txtDenYmdFr").Text = fr
        Ui.Find(Of Control)(frm, "txtDenYmdTo").Text = too
        Ui.Click(frm, "btnSearch")
        Return frm
    End Function

    ''' <summary>
    ''' Flattens spdMain's active sheet row by row into one string, appending "|" after each cell's
    ''' text. For example, cells 三六 and 3601 give "三六|3601|". Because of the trailing bar, a test
    ''' matching "三六|" hits a cell whose text ends in the short name 三六, not the full name 三六商事.
    ''' Splitting on "|" returns the exact cell texts.
    ''' </summary>
    Private Shared Function Cells(ByVal frm As Form) As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain").ActiveSheet
        Dim s As New Text.StringBuilder
        For r As Integer = 0 To sh.RowCount - 1
            For c As Integer = 0 To sh.ColumnCount - 1
                s.Append(sh.Cells(r, c).Text).Append("|")
            Next
        Next
        Return s.ToString
    End Function

    ''' <summary>Shows the settings dialog, lets set change it and presses OK, then aggregates again.</summary>
    Private Shared Sub Settings(ByVal frm As Form, ByVal dlg As Form, ByVal [set] As Action(Of Form))
        ' The dialog is shown before the callback touches its controls, and is confirmed with
        ' btnOk and disposed. Only after that is btnSearch pressed on the main form, so the sheet
        ' the assertions read comes from a search run with the changed settings.
        dlg.Show()
        [set](dlg)
        Ui.Click(dlg, "btnOk")
        dlg.Dispose()
        Ui.Click(frm, "btnSearch")
    End Sub

    <Test>
    Public Sub LU03_AggregateListsTheEstimates()
        ' With the default December period, both estimates and the item name must be listed and no
        ' message may be recorded.
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Cells(frm), Does.Contain("三六|").And.Contains("3601").And.Contains("3602").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU03_SettingsChangeTheResult()
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03")
            ' Unchecking chkMitStateKari must keep 3601 and drop 3602, the estimate whose
            ' MIT_STATE is 10 rather than 1.
            Settings(frm, New FRM_LU03_002, Sub(d) Ui.Find(Of CheckBox)(d, "chkMitStateKari").Checked = False)
            Assert.That(Cells(frm), Does.Contain("3601").And.Not.Contains("3602"))
        End Using
    End Sub

    <Test>
    Public Sub LU03_ExcelWritesTheRows()
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03")
            ' ui.Book is given the F11 button and the workbook name. Its result must hold the
            ' title 得意先別見積明細表 as well as a slip number and item name from the fixture.
            Assert.That(ui.Book(frm, "btnF11", "見積明細表.xlsx"), Does.Contain("得意先別見積明細表").And.Contains("3601").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU03_PrintsFromItsTemplate()
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03")
            ' The print taken from the 見積明細表 template must carry the same slip number and item.
            Assert.That(ui.Printed(frm, "見積明細表"), Does.Contain("3601").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU03_WrongAndEmptyPeriodsGetTheMessages()
        ' Each case gets its own Ui and form. The reversed range (From 20261231, To 20261201) must
        ' raise the range message.
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03", "20261231", "20261201")
            Assert.That(ui.Messages, Has.Member("見積日の範囲指定が不正です"))
        End Using
        ' December 2025 lies before every fixture slip, so the search must end in the zero-result
        ' message.
        Using ui As New Ui, frm As FRM_LU03_001 = Searched(Of FRM_LU03_001)("LU03", "20251201", "20251231")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_AggregateListsTheOrders()
        ' LU06 counterpart of the LU03 aggregate check, using orders 3611 and 3612.
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Cells(frm), Does.Contain("三六|").And.Contains("3611").And.Contains("3612").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_SettingsChangeTheResult()
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            ' Choosing radTorihikiKake must keep 3611 (GENKAKE_FL 1) and drop 3612 (GENKAKE_FL 2).
            Settings(frm, New FRM_LU06_002, Sub(d) Ui.Find(Of RadioButton)(d, "radTorihikiKake").Checked = True)
            Assert.That(Cells(frm), Does.Contain("3611").And.Not.Contains("3612"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_ExcelWritesTheRows()
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            ' Same workbook check as LU03, using LU06's button, file name 受注明細表.xlsx and title
            ' 得意先別受注明細表.
            Assert.That(ui.Book(frm, "btnF11", "受注明細表.xlsx"), Does.Contain("得意先別受注明細表").And.Contains("3611").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_PrintsFromItsTemplate()
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            Assert.That(ui.Printed(frm, "受注明細表"), Does.Contain("3611").And.Contains("三六足場"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_WrongAndEmptyPeriodsGetTheMessages()
        ' The reversed range must raise LU06's own wording of the range message.
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06", "20261231", "20261201")
            Assert.That(ui.Messages, Has.Member("受注日の範囲指定が不正です"))
        End Using
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06", "20251201", "20251231")
            Assert.That(ui.Messages, Has.Member("集計結果は０件でした。"))
        End Using
    End Sub

    <Test>
    Public Sub LU06_ReturnsLeftOnlyShowsAnOrderLineShippedTwiceOnce()
        ' Order 3621 has one line of 10 units, shipped in two D08 rows: 4 units with 1 already
        ' returned, and 6 units with none returned. Because both shipments point at the same order
        ' line, a list built per shipment would show 3621 twice.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD, GENKAKE_FL) VALUES ('0001', 3621, 3621, '20261203', 'T36', 1)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, DENKU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF) VALUES ('0001', 3621, 1, 1, 'H36', N'三六足場', 'D36', 0, 10, 100, 1000, 1000)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, SYUKKA_SUR, HEN_SUMI_SUR) VALUES ('0001', 3621, 3621, 1, 4, 1), ('0001', 3622, 3621, 1, 6, 0)")
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            ' chkHenZanNomi limits the list to lines that still have units out.
            Settings(frm, New FRM_LU06_002, Sub(d) Ui.Find(Of CheckBox)(d, "chkHenZanNomi").Checked = True)
            Assert.That(ui.Messages, [Is].Empty)
            ' Counting exact cell texts equal to "3621" in the flattened sheet proves the order
            ' line appears once, not once per shipment.
            Assert.That(Cells(frm).Split("|"c).Count(Function(c) c = "3621"), [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub LU06_TotalsTakeTheReturnsLeftOnlyBox()
        Using ui As New Ui, frm As FRM_LU06_001 = Searched(Of FRM_LU06_001)("LU06")
            ' Index 5 of cboJoken is chosen before the settings dialog opens. The same index is
            ' used by LU06RemainingTests for its totals list.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboJoken").SelectedIndex = 5
            Settings(frm, New FRM_LU06_002, Sub(d) Ui.Find(Of CheckBox)(d, "chkHenZanNomi").Checked = True)
            Assert.That(ui.Messages, [Is].Empty)
            ' The only checks are that no message was recorded and that the short name 三六 still
            ' shows after chkHenZanNomi is applied.
            Assert.That(Cells(frm), Does.Contain("三六"))
        End Using
    End Sub

    ''' <summary>A module of FkHb_LU06.exe (Friend there): MDL_LU06_001 or MDL_LU06_Main.</summary>
    Private Shared Function LU06Module(ByVal name As String) As Type
        ' The modules are Friend in the form's assembly, so they are looked up by full name under
        ' MiteRio through reflection. Assembly.GetType returns Nothing for an unknown name, so a
        ' wrong name surfaces as a NullReferenceException at the caller.
        Return GetType(FRM_LU06_001).Assembly.GetType("MiteRio." & name)
    End Function

    ''' <summary>New conditions of LU06 (MDL_LU06_001.Joken) from their defaults, with the given fields set.</summary>
    Private Shared Function LU06Joken(ByVal fields As Dictionary(Of String, Object)) As ValueType
        ' Joken is a structure, and CreateInstance returns it boxed. Keeping j typed as ValueType
        ' means Initialize and every SetValue act on that one box, so their changes stick. If j
        ' were unboxed into the structure type, each reflective call would change a copy instead.
        Dim j As ValueType = CType(Activator.CreateInstance(LU06Module("MDL_LU06_001").GetNestedType("Joken")), ValueType)
        ' Initialize runs first so the given fields override the defaults rather than being reset
        ' by it.
        j.GetType.GetMethod("Initialize").Invoke(j, Nothing)
        For Each f In fields
            j.GetType.GetField(f.Key).SetValue(j, f.Value)
        Next
        Return j
    End Function

    <Test>
    Public Sub LU06_ExportTakesTheReturnsLeftOnlyBox()
        ' Runs the export without any form. It places the conditions in MDL_LU06_Main's shared
        ' m_Joken field and selects the single export column H.JYU_NO.
        TestServer.Login("LU06")
        LU06Module("MDL_LU06_Main").GetField("m_Joken").SetValue(Nothing, LU06Joken(New Dictionary(Of String, Object) From {{"Rental", True}, {"Hanbai", True}, {"HenZanNomi", True}}))
        FK12.gusrFK12_ColSelect = {New FK12.gtypExpCol With {.SqlColNm = "H.JYU_NO"}}
        ' MethodInfo.Invoke copies ByRef arguments back into this array, so afterwards args(0) is
        ' the filled DataSet and args(1) the message, which is shown if the result is not 0.
        Dim args() As Object = {New DataSet, ""}
        Assert.That(LU06Module("MDL_LU06_001").GetMethod("GetExportData").Invoke(Nothing, args), [Is].EqualTo(0), CStr(args(1)))
        ' JYU_NO values are trimmed before comparison so padding cannot hide 3611.
        Assert.That(CType(args(0), DataSet).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("JYU_NO")).Trim), Has.Member("3611"))
    End Sub
End Class
