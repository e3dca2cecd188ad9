Imports NUnit.Framework

''' <summary>LU06's 受注合計表 with 納品状況 受注残: each order line's ordered less shipped quantity.</summary>
<TestFixture>
Public Class LU06RemainingTests
    ''' <summary>
    ''' Order 3901 asks for 10 units of H39, and one shipment of 4 went out on 20261205. The
    ''' remaining quantity in T39's SUR cell must therefore be 10 − 4 = 6.
    ''' </summary>
    <Test>
    Public Sub LU06_RemainingTotalIsOrderedLessShipped()
        TestServer.Login("LU06")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T39', N'三九建設', N'三九')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_SYU_CD, ZAIKO_YOUHI, SIYO_KBN) VALUES ('0001', 'H39', N'単管パイプ', N'単管パイプ', '001', 1, 1)",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD, GENKAKE_FL) VALUES ('0001', 3901, 3901, '20261201', 'T39', 1)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, DENKU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF, SYUKKA_FL) VALUES ('0001', 3901, 1, 1, 'H39', N'単管パイプ', '001', '410', 0, 10, 300, 3000, 3000, 2)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, DENKU_CD, HAIT_YMD, SYUKKA_SUR) VALUES ('0001', 3901, 3901, 1, '3901', 'T39', 'H39', N'単管パイプ', '001', 'B10', '20261205', 4)")
        Using ui As New Ui, frm As FRM_LU06_001 = Ui.Shown(Of FRM_LU06_001)("LU06")
            ' Index 5 of cboJoken, combined with radNouhinZan in FRM_LU06_002, selects the
            ' remaining-quantity totals. The dialog is passed to UsableScreenTests.Settings by its
            ' form name.
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboJoken").SelectedIndex = 5
            UsableScreenTests.Settings(frm, "FRM_LU06_002", Sub(d) Ui.Find(Of RadioButton)(d, "radNouhinZan").Checked = True)
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
            ' The SUR column is located by its header text in header row 0 rather than by a fixed
            ' index. First throws if no header reads SUR.
            Dim sur As Integer = Enumerable.Range(0, sh.ColumnCount).First(Function(c) sh.ColumnHeader.Cells(0, c).Text = "SUR")
            ' The cell value is converted with CDec so it compares as the decimal 6D.
            Assert.That(CDec(sh.Cells(Ui.RowOf(sh, 1, "T39"), sur).Value), [Is].EqualTo(6D))
        End Using
    End Sub

    ''' <summary>
    ''' The order has the same shape as T39's: 10 ordered and one shipment of 4. Here, however, two
    ''' D12 sale rows (4001 and 4002) both reference that shipment.
    ''' </summary>
    <Test>
    Public Sub LU06_RemainingTotalCountsAShipmentBilledTwiceOnce()
        TestServer.Login("LU06")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'T40', N'四十建設', N'四十')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD, GENKAKE_FL) VALUES ('0001', 4001, 4001, '20261201', 'T40', 1)",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, DENKU_CD, GYO_SYU_FL, SUR, TANKA, KIN, ZEIOFF, SYUKKA_FL) VALUES ('0001', 4001, 1, 1, 'H39', N'単管パイプ', '001', '410', 0, 10, 300, 3000, 3000, 2)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, DENKU_CD, HAIT_YMD, SYUKKA_SUR) VALUES ('0001', 4001, 4001, 1, '4001', 'T40', 'H39', N'単管パイプ', '001', 'B10', '20261205', 4)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, KIN, ZEIOFF) VALUES ('0001', 4001, 1, 4001, 4001, 1, 400, 400), ('0001', 4002, 1, 4001, 4001, 1, 400, 400)")
        Using ui As New Ui, frm As FRM_LU06_001 = Ui.Shown(Of FRM_LU06_001)("LU06")
            Ui.Find(Of Ctl_GcColorCombo)(frm, "cboJoken").SelectedIndex = 5
            UsableScreenTests.Settings(frm, "FRM_LU06_002", Sub(d) Ui.Find(Of RadioButton)(d, "radNouhinZan").Checked = True)
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
            Dim sur As Integer = Enumerable.Range(0, sh.ColumnCount).First(Function(c) sh.ColumnHeader.Cells(0, c).Text = "SUR")
            ' The remaining quantity must still be 10 − 4 = 6, not 10 − 8 = 2. Matching the
            ' shipment through both sale rows must not count its quantity twice.
            Assert.That(CDec(sh.Cells(Ui.RowOf(sh, 1, "T40"), sur).Value), [Is].EqualTo(6D))
        End Using
    End Sub
End Class
