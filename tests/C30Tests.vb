Imports NUnit.Framework

''' <summary>Data deletion C30 through its form, and the shared transaction classes its job rests on.</summary>
<TestFixture>
Public Class C30Tests
    ''' <summary>
    ''' Runs the query through gcnnMain and returns the first column of the first row, or Nothing
    ''' when no row comes back. Any return code above Com01Err.Inv fails the test, with the
    ''' connection's error message as the failure text.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String) As Object
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].LessThanOrEqualTo(Com01Err.Inv), gcnnMain.ErrorMessage)
        Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0)(0))
    End Function

    ''' <summary>Presses F5 on C30 for the oldest year-end, answering the confirmation dialog with the given button and every message box with Yes.</summary>
    Private Shared Function RunC30(ByVal confirm As String) As List(Of String)
        ' Logs in as program C30 before the form is built, so the form opens under that program's
        ' session.
        TestServer.Login("C30")
        ' Ui answers every message box with Yes. The timer is needed because the confirmation
        ' dialog is modal, so the F5 click does not return until something closes the dialog.
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As New FRM_C30_001, t As New Timer With {.Interval = 50}
            ' Every 50 ms the timer looks for a visible FRM_C30_002 and presses the requested
            ' button on it, so the same helper drives both the OK path and the Cancel path.
            AddHandler t.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.OfType(Of FRM_C30_002).FirstOrDefault()
                                   If dlg IsNot Nothing AndAlso dlg.Visible Then Ui.Click(dlg, confirm)
                               End Sub
            t.Start()
            frm.Show()
            ' Pumps messages so the form's load code fills the year-end combo before it is read.
            Application.DoEvents()
            ' The seeded rows (slip dated 20210301, opening balance at 20200331) make 2021/03/31
            ' the oldest year-end offered. The helper refuses to press F5 for any other cutoff.
            Assert.That(Ui.Find(Of Control)(frm, "cboDelNend").Text, [Is].EqualTo("2021/03/31"))
            Ui.Click(frm, "btnF5")
            ' Returns the message texts Ui collected while the form ran. Disposing the timer at
            ' the end of the Using stops the polling.
            Return ui.Messages
        End Using
    End Function

    ''' <summary>
    ''' Runs once for the whole fixture, so these rows are shared. Any test that confirms the
    ''' deletion removes slip 3001, and the cancel test's count of 1 holds only if it runs before
    ''' those tests.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        ' Customer C30 starts with 1000 at 20200331 and one counted sale of 500 plus 50 tax on
        ' 20200610. That sale falls inside the year that ends at the 2021/03/31 cutoff.
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, URIK_FUGO, GENKAKE_FL) VALUES ('0001', 'C51', N'売上', '5', 1, 1)",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'C30', '20200331', 1000)",
            "INSERT INTO R11_URINYUKN (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, DEN_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, ZEI) VALUES ('0001', 3001, 'C51', '5', '20200610', 'C30', 'C30', 1, 500, 50)",
            "INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, DENKU_CD) VALUES ('0001', 3001, 3001, '20210301', '712')")
    End Sub

    <Test>
    Public Sub C30_CancelAtTheConfirmationDeletesNothing()
        ' Cancelling must produce no message at all and must leave slip 3001 in place.
        Assert.That(RunC30("btnCancel"), [Is].Empty)
        Assert.That(Scalar("SELECT COUNT(*) FROM D41_NYUSYU_HD WHERE DATA_NO = 3001"), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub C30_DeletesOldSlipsAndCarriesTheBalanceForward()
        Dim msgs As List(Of String) = RunC30("btnOK")
        ' The failure text joins the message list and the connection's last error, so a refused
        ' run shows why it was refused.
        Assert.That(msgs, Has.Some.Contains("データを削除しました。"), String.Join(";", msgs) & gcnnMain.ErrorMessage)
        Assert.That(Scalar("SELECT COUNT(*) FROM D41_NYUSYU_HD WHERE DATA_NO = 3001"), [Is].EqualTo(0))
        ' The new opening balance is the old one plus the deleted year's sale: 1000 + 500 + 50 =
        ' 1550.
        Assert.That(CDec(Scalar("SELECT ST_URZN_KIN FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'C30'")), [Is].EqualTo(1550D))
        ' The balance date moves from 20200331 to the cutoff date, stored without slashes.
        Assert.That(Scalar("SELECT ST_URZN_YMD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'C30'"), [Is].EqualTo("20210331"))
    End Sub

    <Test>
    Public Sub C30_KeepsMaintenanceSalesOfNoDeletableInspection()
        ' Maintenance sale 3101 is dated 20261201, after the cutoff, and points to inspection
        ' 3102, for which no inspection row is inserted. The deletion must still finish and must
        ' keep the sale.
        Sql("INSERT INTO D57_SEIBIURI_HD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD) VALUES ('0001', 3101, 3101, 3102, '20261201')",
            "INSERT INTO D58_SEIBIURI_BD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, KENSYU_DATA_NO, KENSYU_MEI_SEQ) VALUES ('0001', 3101, 1, 3102, 1)")
        Dim msgs As List(Of String) = RunC30("btnOK")
        Assert.That(msgs, Has.Some.Contains("データを削除しました。"), String.Join(";", msgs) & gcnnMain.ErrorMessage)
        Assert.That(Scalar("SELECT COUNT(*) FROM D57_SEIBIURI_HD WHERE SEIBIURI_DATA_NO = 3101"), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub C30_StockOnTheCutoffIsCarriedForwardOnce()
        ' Inserts a stock movement of 5 units dated exactly on the cutoff, 20210331.
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM) VALUES ('0001', 'H30', N'在庫品', N'在庫品')",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, HIN_SYU_BNR, SUR) VALUES ('0001', 'S30', 'H30', '20210331', '20210331', 0, 5)")
        Dim msgs As List(Of String) = RunC30("btnOK")
        Assert.That(msgs, Has.Some.Contains("データを削除しました。"), String.Join(";", msgs) & gcnnMain.ErrorMessage)
        ' A sum of 5 means the cutoff-day stock is neither dropped (0) nor counted twice, once as
        ' a movement and once as a carried balance (10).
        Assert.That(CDec(Scalar("SELECT SUM(SUR) FROM R31_SOUKO_HIN WHERE HIN_CD = 'H30'")), [Is].EqualTo(5D))
    End Sub

    <Test>
    Public Sub D41_InsertOneDenpyo_NumbersTheSlipAndPostsStockOutAndIn()
        Dim hd As New CLS_D41_Nsk.gtypNskHd
        hd.Initialize()
        ' Sets up a transfer slip that moves product H07 from warehouse S1 to warehouse S2 under
        ' one header.
        hd.KAISYA_CD = "0001" : hd.DEN_YMD = "20261201" : hd.DENKU_CD = "710" : hd.SYUSOUKO_CD = "S1" : hd.NYUSOUKO_CD = "S2"
        Dim bd As New CLS_D41_Nsk.gtypNskBd
        bd.Initialize()
        ' Need marks the line as stock-managed, and that is what makes the insert post the
        ' warehouse movements checked below.
        bd.MEI_SEQ = 1 : bd.HIN_CD = "H07" : bd.SUR = 3 : bd.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
        hd.Bd.Add(bd)
        Dim msg As String = "", denNo As String = ""
        ' Zero means success. The call also fills denNo and hd.DATA_NO, and the next query reads
        ' hd.DATA_NO.
        Assert.That(New CLS_D41_Nsk(gcnnMain).InsertOneDenpyo(hd, gcnnMain.GetSvrTime(False), True, msg, denNo), [Is].EqualTo(0), msg)
        Assert.That(denNo, [Is].Not.Empty)
        Assert.That(CDec(Scalar("SELECT SUR FROM D42_NYUSYU_BD WHERE DATA_NO = " & hd.DATA_NO)), [Is].EqualTo(3D))
        ' The three units leave S1 as -3 and enter S2 as +3.
        Assert.That(CDec(Scalar("SELECT SUM(SUR) FROM R31_SOUKO_HIN WHERE HIN_CD = 'H07' AND SOUKO_CD = 'S1'")), [Is].EqualTo(-3D))
        Assert.That(CDec(Scalar("SELECT SUM(SUR) FROM R31_SOUKO_HIN WHERE HIN_CD = 'H07' AND SOUKO_CD = 'S2'")), [Is].EqualTo(3D))
    End Sub

    <Test>
    Public Sub FK07_ListsTheSlipKindsCodesInTheArrayAndTheCombo()
        ' Q10 is in use and Q11 is not, and the two carry opposite KNG_FUGO signs.
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO) VALUES ('0001', 'Q10', N'受注', 'Q', 1, 1)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO) VALUES ('0001', 'Q11', N'返品', 'Q', 0, -1)")
        Dim lst() As FK07.gtypFK07Denku = Nothing, msg As String = ""
        Using cbo As New Ctl_GcColorCombo
            ' Called with 1 after msg, the combo receives only the in-use code Q10.
            Assert.That(FK07.FK07_SetDenkuLst("Q", lst, cbo, msg, 1, ""), [Is].EqualTo(0), msg)
            Assert.That(cbo.Items.Count, [Is].EqualTo(1))
        End Using
        ' Called with -1 and False and no combo, the array must also hold Q11, whose sign of -1 is
        ' read back through its index.
        Assert.That(FK07.FK07_SetDenkuLst("Q", lst, Nothing, msg, -1, "", False), [Is].EqualTo(0), msg)
        Assert.That(lst(FK07.FK07_GetDenkuIdx(lst, "Q11")).KNG_FUGO, [Is].EqualTo(-1))
        ' An absent code yields index -1.
        Assert.That(FK07.FK07_GetDenkuIdx(lst, "Q99"), [Is].EqualTo(-1))
        ' A slip kind with no codes returns 15 instead of 0.
        Assert.That(FK07.FK07_SetDenkuLst("Z", lst, Nothing, msg, 1, ""), [Is].EqualTo(15))
    End Sub

    <Test>
    Public Sub FK20_AddsUpReceivableBillsAndOffsetPayable()
        ' F51 counts toward receivables (URIK_FUGO 1) and F11 toward payables (KAIK_FUGO 1).
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DEN_BNR_CD, URIK_FUGO, KAIK_FUGO, GENKAKE_FL) VALUES ('0001', 'F51', '5', 1, 0, 1)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DEN_BNR_CD, URIK_FUGO, KAIK_FUGO, GENKAKE_FL) VALUES ('0001', 'F11', '1', 0, 1, 1)",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'F20', '20260331', 1000)",
            "INSERT INTO R11_URINYUKN (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, DEN_YMD, SEQSK_CD, KEIJO_FL, ZEIOFF, ZEI) VALUES ('0001', 2001, 'F51', '5', '20261101', 'F20', 1, 500, 50)",
            "INSERT INTO R11_URINYUKN (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, DEN_YMD, SEQSK_CD, KEIJO_FL, ZEIOFF, ZEI) VALUES ('0001', 2002, 'F51', '5', '20261201', 'F20', 1, 200, 20)",
            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, SEQSK_CD) VALUES ('0001', 2003, '20261110', 'F20')",
            "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, KIN, TEG_YMD) VALUES ('0001', 2003, 1, 300, '20270131')",
            "INSERT INTO M64_SIHSK_ZAN (KAISYA_CD, SIHSK_CD, ST_KAZN_YMD, ST_KAZN_KIN) VALUES ('0001', 'F20S', '20260331', 100)",
            "INSERT INTO R21_SIRSHA (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, DEN_YMD, SIHSK_CD, KEIJO_FL, KAIK_ZEIOFF, KAIK_ZEI) VALUES ('0001', 2004, 'F11', '1', '20261105', 'F20S', 1, 40, 4)")
        ' Payable account F20S is offset against customer F20, and sale 2002 is named for
        ' exclusion.
        Dim sk As New FK20.typFK20Saiken With {.SeqskCd = "F20", .SousaiSirskCd = "F20S", .JogaiUriDataNo = 2002}
        Dim msg As String = ""
        Assert.That(FK20.CalcTokskSaiken("2026/12/15", sk, msg), [Is].EqualTo(0), msg)
        ' The expected receivable is 1000 + 550 + 220 = 1770, and without sale 2002 it is 1000 +
        ' 550 = 1550. The bill of 300 is due 20270131, after 2026/12/15, so it is still open. The
        ' payable is 100 + 40 + 4 = 144, and 1770 + 300 − 144 = 1926.
        Assert.That({sk.UrikkZan, sk.UrikkZan_Other, sk.MiotiUkete, sk.KaikkSaimu, sk.JunUrikkSaiken}, [Is].EqualTo({1770D, 1550D, 300D, 144D, 1926D}))
    End Sub

    <Test>
    Public Sub OrderDetailSearch_ListsTheOrderLines()
        ' The order carries today's date, and the search below, run with a newly constructed
        ' initial condition, must return exactly this one line.
        Sql("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, SIYO_KBN) VALUES ('0001', '46', N'機材', 1)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 4601, '     4601', '" & Now.ToString("yyyyMMdd") & "', 'T46')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1) VALUES ('0001', 4601, 1, 1, '410', 'H46', N'足場')")
        Using ui As New Ui, frm As New OrderDetailSearchForm(New OrderDetailSearch.gtypFK03JyuMei2InitialCond)
            frm.Show() : Application.DoEvents()
            Ui.Click(frm, "btnSearch")
            Dim t0 As Date = Now
            ' The search runs with the form disabled. The loop pumps messages until the form is
            ' enabled again and gives up after 20 seconds, so a hung search fails the assertions
            ' instead of blocking the run.
            Do : Application.DoEvents() : Loop Until frm.Enabled OrElse (Now - t0).TotalSeconds > 20
            Assert.That(ui.Messages, [Is].Empty, gcnnMain.ErrorMessage)
            ' Exactly one row is expected here. The sort test below asserts only a positive count,
            ' because rows inserted by other tests may also match.
            Assert.That(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "ResultSpread").ActiveSheet.RowCount, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub OrderDetailSearch_SortsByDeliveryDate()
        ' HAIT_YMD is filled so the order has a delivery date to sort by.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, TOKSK_CD) VALUES ('0001', 4602, '     4602', '" & Now.ToString("yyyyMMdd") & "', '" & Now.ToString("yyyyMMdd") & "', 'T46')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1) VALUES ('0001', 4602, 1, 1, '410', 'H46', N'足場')")
        Using ui As New Ui, frm As New OrderDetailSearchForm(New OrderDetailSearch.gtypFK03JyuMei2InitialCond)
            frm.Show() : Application.DoEvents()
            ' Choosing the sort option before searching is what this test exercises. The row count
            ' only shows that the sorted query ran.
            Ui.Find(Of RadioButton)(frm, "radSortField_DenYmd").Checked = True
            Ui.Click(frm, "btnSearch")
            Dim t0 As Date = Now
            Do : Application.DoEvents() : Loop Until frm.Enabled OrElse (Now - t0).TotalSeconds > 20
            Assert.That(ui.Messages, [Is].Empty, gcnnMain.ErrorMessage)
            Assert.That(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "ResultSpread").ActiveSheet.RowCount, [Is].GreaterThan(0))
        End Using
    End Sub

    <Test>
    Public Sub FK14_GivesTheRateInForceOnTheDate()
        ' Tax code 7 has a rate of 8 from 20140401 and 10 from 20191001.
        Sql("INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('7', '20140401', 8)",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('7', '20191001', 10)")
        Dim kz() As MDL_FK14.gtypFK14Kazei = Nothing, msg As String = ""
        Assert.That(MDL_FK14.FK14_SetKazeiInfo(kz, msg), [Is].EqualTo(0), msg)
        ' The day before the second start date still gives 8, and a date written with slashes is
        ' accepted.
        Assert.That(MDL_FK14.FK14_GetZeirit(kz, "7", "2019/09/30"), [Is].EqualTo(8))
        Assert.That(MDL_FK14.FK14_GetZeirit(kz, "7", "20191001"), [Is].EqualTo(10))
        ' A date before every start date gives 0.
        Assert.That(MDL_FK14.FK14_GetZeirit(kz, "7", "20000101"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub SpdComm2_AddsRecordsAndMovesBetweenFields()
        ' DanSuu 2 makes each record span two sheet rows.
        Dim info As New SpdComm2.gtypSpdInfo With {.DanSuu = 2, .BlankCellValue = ""}
        ReDim info.Fld(2)
        For i As Integer = 0 To 2
            info.Fld(i).Initialize()
        Next
        ' Field 0 fills the first row across both columns. Field 1 sits in column 1 of the second
        ' row and starts at 0. Field 2 is also on the second row and is marked to be skipped.
        info.Fld(0).ValueAsNewRow = "A" : info.Fld(0).ColSpan = 2
        info.Fld(1).Dan = 1 : info.Fld(1).Retu = 1 : info.Fld(1).ValueAsNewRow = 0D
        info.Fld(2).Dan = 1 : info.Fld(2).IsSkip = True
        Dim sheet As New FarPoint.Win.Spread.SheetView With {.RowCount = 0, .ColumnCount = 2}
        ' Adding at row 0 and then at row 2 gives two records in four rows. The second record's
        ' first row receives field 0's new-row value "A".
        SpdComm2.AddNewRow(info, sheet, 0, SpdComm2.cellBorderType.Meisai_Top)
        SpdComm2.AddNewRow(info, sheet, 2, SpdComm2.cellBorderType.Meisai_Top)
        Assert.That(sheet.RowCount, [Is].EqualTo(4))
        Assert.That(sheet.Cells(2, 0).Value, [Is].EqualTo("A"))
        Dim fld, rec, r, c As Integer
        ' Row 3, column 1 is field 1 of record 2, so record numbers here count from one.
        SpdComm2.GetSpdFldIdx(info, 3, 1, fld, rec)
        Assert.That({fld, rec}, [Is].EqualTo({1, 2}))
        ' Starting from field 1 of the first record, the search for the next editable cell passes
        ' over skipped field 2. It lands on field 0 of the next record, at row 2, column 0.
        SpdComm2.SearchNextCell(info, sheet, 1, 1, SpdComm2.SearchDirection.NextEditableNoSkip, r, c)
        Assert.That({r, c}, [Is].EqualTo({2, 0}))
        ' Moving Left stays on the same row and steps back to column 0.
        SpdComm2.SearchNextCell(info, sheet, 1, 1, SpdComm2.SearchDirection.Left, r, c)
        Assert.That({r, c}, [Is].EqualTo({1, 0}))
    End Sub
End Class
