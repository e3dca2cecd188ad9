Imports NUnit.Framework

''' <summary>LZ11 and LZ13 with the stock state 最低在庫割れ: the warehouse's M53 minimum against the closing stock.</summary>
<TestFixture>
Public Class MinimumStockTests
    ''' <summary>
    ''' Runs once before every test in the fixture and seeds one warehouse S38 with two products.
    ''' H381 has a minimum of 50 in M53 and 40 in stock, so it is below its minimum. H382 has a
    ''' minimum of 5 and 7 in stock, so it is not. The LZ11 and LZ13 tests rely on this split.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("LZ11")
        ' Both the slip date and the in/out date use today's date, so the stock movement is
        ' current on whatever day the fixture runs.
        Dim d As String = Today.ToString("yyyyMMdd")
        ' The four statements run in order, so the warehouse and products exist before the M53
        ' minimums and R31 movements that name them.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S38', N'三八倉庫', N'三八倉庫', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, ZAIKO_YOUHI, SIYO_KBN, JIGYOU_CD, TANA_HOU, ZAIKO_TNK_NUKI) VALUES ('0001', 'H381', N'単管パイプ', N'単管パイプ', 'ﾀﾝｶﾝ', 1, 1, '01', 3, 500), ('0001', 'H382', N'足場板', N'足場板', 'ｱｼﾊﾞ', 1, 1, '01', 3, 500)",
            "INSERT INTO M53_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, SAITEI_ZAI, SAIDAI_ZAI) VALUES ('0001', 'S38', 'H381', 50, 100), ('0001', 'S38', 'H382', 5, 100)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, DEN_BNR_CD, DEN_YMD, INOUT_YMD, HIN_CD, HIN_SYU_BNR, SOUKO_CD, SUR) VALUES ('0001', 3801, 1, '110', '1', '" & d & "', '" & d & "', 'H381', 1, 'S38', 40), ('0001', 3801, 2, '110', '1', '" & d & "', '" & d & "', 'H382', 1, 'S38', 7)")
    End Sub

    ''' <summary>Narrows the form to the warehouse and products above, then sets the stock state through 詳細設定 (whose OK aggregates) and returns the grid's cells.</summary>
    Private Shared Function Aggregated(ByVal ui As Ui, ByVal frm As Form, ByVal dialog As String, ByVal setZaiko As Action(Of Form), ByVal reset As Action(Of Form)) As String
        ' Narrowing to S38 and the range H381..H382 keeps other fixtures' rows out of the grid.
        ' The substring checks on the returned cells then see only these two products.
        Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S38"
        Ui.Find(Of Control)(frm, "txtHinCdFr").Text = "H381" : Ui.Find(Of Control)(frm, "txtHinCdTo").Text = "H382"
        ' The setting is applied through the dialog before the grid is read. The grid is read
        ' between the two Settings calls, so it reflects the setting under test.
        UsableScreenTests.Settings(frm, dialog, setZaiko)
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
        ' Flattens every cell row by row into one pipe-joined string. A code anywhere in the grid,
        ' total rows included, satisfies a Contains check.
        Dim cells As String = String.Join("|", From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text)
        ' Runs only after the cells are captured, because this OK aggregates again with the reset
        ' setting and rebuilds the grid.
        UsableScreenTests.Settings(frm, dialog, reset)
        Return cells
    End Function

    <Test>
    Public Sub LZ11_UnderMinimumListsOnlyTheProductBelowItsMinimum()
        Using ui As New Ui, frm As FRM_LZ11_001 = Ui.Shown(Of FRM_LZ11_001)("LZ11")
            ' Checks radZaikoWare for the test and puts radZaikoNoCheck back afterwards. With 40 <
            ' 50 for H381 and 7 ≥ 5 for H382, only H381 should be listed.
            Dim cells As String = Aggregated(ui, frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of RadioButton)(d, "radZaikoWare").Checked = True,
                                             Sub(d) Ui.Find(Of RadioButton)(d, "radZaikoNoCheck").Checked = True)
            ' An empty message list means the aggregation raised no message boxes.
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(cells, Does.Contain("H381").And.Not.Contains("H382"))
        End Using
    End Sub

    <Test>
    Public Sub LZ11_DigitCountAsLongAsTheCodeListsTheProduct()
        Using ui As New Ui, frm As FRM_LZ11_001 = Ui.Shown(Of FRM_LZ11_001)("LZ11")
            ' A digit count of 4 equals the length of the codes "H381" and "H382", so both
            ' products should still be listed. Clearing the box afterwards restores the default.
            Dim cells As String = Aggregated(ui, frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "4",
                                             Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(cells, Does.Contain("H381").And.Contains("H382"))
        End Using
    End Sub

    <Test>
    Public Sub LZ11_DigitCountLongerThanTheCodeListsTheProduct()
        Using ui As New Ui, frm As FRM_LZ11_001 = Ui.Shown(Of FRM_LZ11_001)("LZ11")
            ' A digit count of 5 is one longer than the four-character codes, and both products
            ' are still expected in the grid.
            Dim cells As String = Aggregated(ui, frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "5",
                                             Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(cells, Does.Contain("H381").And.Contains("H382"))
        End Using
    End Sub

    <Test>
    Public Sub LZ11_UnderMinimumWarehouseTotalHoldsOnlyTheListedProduct()
        Using ui As New Ui, frm As FRM_LZ11_001 = Ui.Shown(Of FRM_LZ11_001)("LZ11")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S38"
            Ui.Find(Of Control)(frm, "txtHinCdFr").Text = "H381" : Ui.Find(Of Control)(frm, "txtHinCdTo").Text = "H382"
            ' Calls the dialog directly rather than through Aggregated, because this test needs
            ' row positions and not only the flattened text.
            UsableScreenTests.Settings(frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of RadioButton)(d, "radZaikoWare").Checked = True)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
            ' The closing stock (column 14) of the warehouse total row is that of the one product listed.
            Dim total As Integer = Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, 4).Text.Contains("三八倉庫計"))
            ' If H382 leaked into the total, the total's closing stock would be 40 + 7 = 47 rather
            ' than H381's 40. The row for H381 is found by its text in column 0. The messages
            ' become the failure text.
            Assert.That(sh.Cells(total, 14).Text, [Is].EqualTo(sh.Cells(Ui.RowOf(sh, 0, "H381"), 14).Text), String.Join("|", ui.Messages))
            ' Puts the stock state back to no check once the comparison has run.
            UsableScreenTests.Settings(frm, "FRM_LZ11_002", Sub(d) Ui.Find(Of RadioButton)(d, "radZaikoNoCheck").Checked = True)
        End Using
    End Sub

    <Test>
    Public Sub LZ13_UnderMinimumListsOnlyTheProductBelowItsMinimum()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            ' Index 0 of cboZaiko plays the part radZaikoWare plays for LZ11, and index 2 the part
            ' of radZaikoNoCheck.
            Dim cells As String = Aggregated(ui, frm, "FRM_LZ13_002", Sub(d) Ui.Find(Of Ctl_GcColorCombo)(d, "cboZaiko").SelectedIndex = 0,
                                             Sub(d) Ui.Find(Of Ctl_GcColorCombo)(d, "cboZaiko").SelectedIndex = 2)
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(cells, Does.Contain("H381").And.Not.Contains("H382"))
        End Using
    End Sub

    <Test>
    Public Sub LZ13_DigitCountAsLongAsTheCodeListsTheProduct()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            ' Same digit-count case as LZ11: 4 matches the code length, so both H381 and H382
            ' should appear.
            Dim cells As String = Aggregated(ui, frm, "FRM_LZ13_002", Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "4",
                                             Sub(d) Ui.Find(Of Control)(d, "txtKeta").Text = "")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(cells, Does.Contain("H381").And.Contains("H382"))
        End Using
    End Sub

    <Test>
    Public Sub LZ13_UnderMinimumWarehouseTotalHoldsOnlyTheListedProduct()
        Using ui As New Ui, frm As FRM_LZ13_001 = Ui.Shown(Of FRM_LZ13_001)("LZ13")
            Ui.Find(Of Control)(frm, "txtSoukoCd").Text = "S38"
            Ui.Find(Of Control)(frm, "txtHinCdFr").Text = "H381" : Ui.Find(Of Control)(frm, "txtHinCdTo").Text = "H382"
            UsableScreenTests.Settings(frm, "FRM_LZ13_002", Sub(d) Ui.Find(Of Ctl_GcColorCombo)(d, "cboZaiko").SelectedIndex = 0)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
            ' The closing stock (column 14) of the warehouse total row is that of the one product listed.
            Dim total As Integer = Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, 4).Text.Contains("三八倉庫計"))
            ' The total row's closing stock must equal the H381 row's. That row is 40 here, and
            ' would be 47 if H382 were counted.
            Assert.That(sh.Cells(total, 14).Text, [Is].EqualTo(sh.Cells(Ui.RowOf(sh, 0, "H381"), 14).Text), String.Join("|", ui.Messages))
            ' Restores index 2 once the assertion has run.
            UsableScreenTests.Settings(frm, "FRM_LZ13_002", Sub(d) Ui.Find(Of Ctl_GcColorCombo)(d, "cboZaiko").SelectedIndex = 2)
        End Using
    End Sub
End Class
