Imports NUnit.Framework

''' <summary>Shared classes as the programs that call them use them: grid record rows (D01), enum values (D01, LG04), "no row" codes (DR11, D06) and the WebReport option (C15, menu).</summary>
<TestFixture>
Public Class SharedClassTests
    ''' <summary>
    ''' Lets reflection reach private as well as public instance members of the forms, for handlers,
    ''' editor methods and fields.
    ''' </summary>
    Private Const C_ANY As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D01")
        ' The tax and slip type rows are inserted only when absent, so a database that already has
        ' them keeps its own rows; the kind, customer and product rows are plain inserts. Customer
        ' T26 is its own billing customer, and H26R is the only product of the rental kind R26.
        Sql("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT 'D1', N'課税10', 1, 1 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = 'D1')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) SELECT 'D1', '20000101', 10 WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = 'D1')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', 'C10', N'見積', 'C', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = 'C10')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '410', N'受注', '4', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '410')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '510')",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) VALUES ('0001', 'S26', N'販売', 0, 1), ('0001', 'R26', N'レンタル', 101, 1)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, TAX_PROC_FL, NHN_PRN_FL, NHNSEQ_PRN_FL, EIG_TNT_CD, GENKAKE_FL) VALUES ('0001', 'T26', N'二六商事', N'二六', 'T26', 1, 21, 1, 1, '0001', 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, NOUHIN_PRIN_FL, SIYO_KBN) VALUES ('0001', 'H26A', N'単管', 'S26', 'D1', 1, 1), ('0001', 'H26B', N'クランプ', 'S26', 'D1', 1, 1), ('0001', 'H26R', N'足場板', 'R26', 'D1', 1, 1)")
    End Sub

    ''' <summary>Shows the editor of the sheet cell (ShowEditor, as entering the cell does), types the value and leaves the cell (HideEditor).</summary>
    Private Shared Sub Cell(ByVal frm As Form, ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
        ' Shows the cell's editor through the form's private ShowEditor, then reads the editor
        ' left in m_curEditor; a missing editor fails with the cell's position.
        frm.GetType.GetMethod("ShowEditor", C_ANY).Invoke(frm, {row, col, False, False})
        Dim ed As Object = frm.GetType.GetField("m_curEditor", C_ANY).GetValue(frm)
        Assert.That(ed, [Is].Not.Null, "no editor at " & row & "," & col)
        ' The value's type picks the property: an Integer sets SelectedIndex, a String sets Text,
        ' and anything else, such as a Decimal, sets Value. So 0 selects a combo's first item
        ' while 3D is a number.
        CallByName(ed, If(TypeOf value Is Integer, "SelectedIndex", If(TypeOf value Is String, "Text", "Value")), CallType.Let, value)
        ' Modified is set as typing would set it, before HideEditor leaves the cell.
        CallByName(ed, "Modified", CallType.Let, True)
        frm.GetType.GetMethod("HideEditor", C_ANY).Invoke(frm, {False})
        Application.DoEvents()
    End Sub

    ''' <summary>D01's editor for field fld of grid line ln (each line spans DanSuu sheet rows).</summary>
    Private Shared Sub Cell(ByVal frm As FRM_D01_001, ByVal ln As Integer, ByVal fld As Integer, ByVal value As Object)
        Dim info As SpdComm2.gtypSpdInfo = CType(frm.GetType.GetField("m_SpdInfo", C_ANY).GetValue(frm), SpdComm2.gtypSpdInfo)
        Cell(CType(frm, Form), ln * info.DanSuu + info.Fld(fld).Dan, info.Fld(fld).Retu, value)
    End Sub

    <Test>
    Public Sub D01_TwoLinesTypedIntoTheGridAreSavedWithTheirOwnPrices()
        Using ui As New Ui, frm As FRM_D01_001 = Ui.Shown(Of FRM_D01_001)("D01")
            ' After F7, the customer code goes through the private KeyDown handler with Enter, as
            ' typing it would.
            Ui.Click(frm, "btnF7")
            Dim cd As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtTokskCd")
            cd.Text = "T26" : cd.Modified = True
            frm.GetType.GetMethod("txtTokskCd_KeyDown", C_ANY).Invoke(frm, {cd, New KeyEventArgs(Keys.Enter)})
            ' Each array holds line, product, quantity and unit price; field 2 gets index 0 first
            ' on both lines.
            For Each l In {New Object() {0, "H26A", 3D, 200D}, New Object() {1, "H26B", 2D, 150D}}
                Cell(frm, CInt(l(0)), 2, 0)
                Cell(frm, CInt(l(0)), 4, l(1))
                Cell(frm, CInt(l(0)), 8, l(2))
                Cell(frm, CInt(l(0)), 18, l(3))
            Next
            Assert.That(ui.Messages, [Is].Empty)
            ' Answer Yes is preset before F5, and Ui.Wait lets the save finish before the form is
            ' disposed.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
        End Using
        Dim no As String = Val("SELECT MAX(MDATA_NO) FROM D01_MIT_HD WHERE TOKSK_CD = 'T26'")
        ' Each line must keep its own price, 3 x 200 = 600 and 2 x 150 = 300 with LOSS_FL 0, and
        ' the header total must be 600 + 300 = 900. Blank product lines are skipped, and LINE_NO
        ' gives the order.
        Assert.That(Val("SELECT GROUP_CONCAT(HIN_CD || ':' || CAST(TANKA AS INT) || ':' || CAST(KIN AS INT) || ':' || LOSS_FL, ' ') FROM (SELECT * FROM D02_MIT_BD WHERE HIN_CD <> '' AND MDATA_NO = " & no & " ORDER BY LINE_NO)"),
                    [Is].EqualTo("H26A:200:600:0 H26B:150:300:0"))
        Assert.That(Val("SELECT CAST(TOTAL_KIN AS INT) FROM D01_MIT_HD WHERE MDATA_NO = " & no), [Is].EqualTo("900"))
    End Sub

    ''' <summary>Two orders of supplier K26, one fully shipped (SYUKKA_FL 1) and one partly (2): both shipments are listed.</summary>
    <Test>
    Public Sub LG04_ListsTheRentalLinesOfShippedAndPartlyShippedOrdersBySupplier()
        ' Order 2601 ships all 6 of its 6 items with SYUKKA_FL 1, and order 2602 ships 4 of 9 with
        ' SYUKKA_FL 2; both lines are from supplier K26.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, GENBA_NM1, HAIT_YMD, START_YMD) VALUES ('0001', 2601, '2601', 'T26', N'二六現場', '20261201', '20261201'), ('0001', 2602, '2602', 'T26', N'二六現場', '20261202', '20261202')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SIRSK_CD, DENKU_CD, SUR, GYO_SYU_FL, SYUKKA_FL) VALUES " &
            "('0001', 2601, 1, 1, 'H26R', N'足場板', 'R26', 'K26', '410', 6, 0, 1), ('0001', 2602, 1, 1, 'H26R', N'足場板', 'R26', 'K26', '410', 9, 0, 2)",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, JYU_NO, TOKSK_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, START_YMD, HAIT_YMD, SYUKKA_SUR) VALUES " &
            "('0001', 2601, 2601, 1, '2601', 'T26', 'H26R', N'足場板', 'R26', '20261201', '20261201', 6), ('0001', 2602, 2602, 1, '2602', 'T26', 'H26R', N'足場板', 'R26', '20261202', '20261202', 4)")
        ' The login switches to LG04 before the form is built, and the form is created and shown
        ' directly rather than through Ui.Shown.
        TestServer.Login("LG04")
        Using ui As New Ui, frm As New FRM_LG04_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanFr").Value = #12/1/2026#
            Ui.Find(Of GrapeCity.Win.Editors.GcDateTime)(frm, "txtKikanTo").Value = #12/31/2026#
            Ui.Find(Of Control)(frm, "txtSirskCd").Text = "K26"
            Ui.Click(frm, "btnSearch")
            Assert.That(ui.Messages, [Is].Empty)
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm)
            ' All cell texts are joined by |, so each expected order number and product pair can
            ' be matched as adjacent cells.
            Dim txt As String = String.Join("|", From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text)
            Assert.That(txt, Does.Contain("|2601|H26R|").And.Contains("|2602|H26R|"))
        End Using
    End Sub

    <Test>
    Public Sub DR11_UnknownSlipNumberTakesTheNoDataPath()
        Using ui As New Ui, frm As FRM_DR11_001 = Ui.Shown(Of FRM_DR11_001)("DR11")
            ' The slip lookup FRM_FK03_URI is listed in ui.CloseForms before Enter, and the single
            ' expected message is that lookup opening.
            ui.CloseForms.Add("FRM_FK03_URI")
            Dim txt As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo")
            txt.Text = "987654" : txt.Modified = True
            frm.GetType.GetMethod("txtDenNo_KeyDown", C_ANY).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
            Assert.That(ui.Messages.Count, [Is].EqualTo(1), "only the lookup opens: " & String.Join("/", ui.Messages))
            Assert.That(txt.Text, [Is].Empty)
        End Using
    End Sub

    ''' <summary>D06 (its exe, loaded as D06FormTests does): an order shipped by F5, opened by F8, 出荷取消 removes its shipment.</summary>
    <Test>
    Public Sub D06_CancelShipmentRemovesTheShipment()
        ' D06's form is loaded from its exe, and its members are reached only through reflection
        ' and late binding.
        Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FkHb_D06.exe"))
        TestServer.Login("D06")
        Try
            Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As Form = CType(Activator.CreateInstance(asm.GetType("MiteRio.FRM_D06_001")), Form)
                frm.Show()
                Application.DoEvents()
                Ui.Click(frm, "btnF7")
                Dim cd As Control = Ui.Find(Of Control)(frm, "txtTokskCd")
                cd.Text = "T26" : CallByName(cd, "Modified", CallType.Let, True)
                frm.GetType.GetMethod("txtTokskCd_KeyDown", C_ANY).Invoke(frm, {cd, New KeyEventArgs(Keys.Enter)})
                ' The Form overload of Cell addresses raw sheet rows: the product goes in row 0,
                ' and the values 3 and 100 go in row 1.
                Cell(frm, 0, 2, "H26A")
                Cell(frm, 1, 4, 3D)
                Cell(frm, 1, 10, 100D)
                Ui.Click(frm, "btnF5")
                Ui.Wait(frm)
                ' IFNULL yields 0 when no order line for H26A exists, so the count below fails
                ' with the collected messages instead of building broken SQL.
                Dim no As String = Val("SELECT IFNULL(MAX(JDATA_NO), 0) FROM D07_JYU_BD WHERE HIN_CD = 'H26A'")
                Assert.That(Val("SELECT COUNT(*) FROM D08_SYUKKA WHERE HIN_CD = 'H26A' AND JDATA_NO = " & no), [Is].EqualTo("1"), String.Join("/", ui.Messages))
                Ui.Click(frm, "btnF8")
                Dim jyuNo As Control = Ui.Find(Of Control)(frm, "txtJyuNo")
                ' JYU_NO is trimmed before it is typed, and Enter through the KeyDown handler
                ' opens that order after F8.
                jyuNo.Text = Val("SELECT JYU_NO FROM D06_JYU_HD WHERE JDATA_NO = " & no).Trim : CallByName(jyuNo, "Modified", CallType.Let, True)
                frm.GetType.GetMethod("txtJyuNo_KeyDown", C_ANY).Invoke(frm, {jyuNo, New KeyEventArgs(Keys.Enter)})
                Ui.Click(frm, "btnSyukkaTorikesi")
                Ui.Wait(frm)
                Assert.That(Val("SELECT COUNT(*) FROM D08_SYUKKA WHERE HIN_CD = 'H26A' AND JDATA_NO = " & no), [Is].EqualTo("0"), String.Join("/", ui.Messages))
                ' Cancelling must remove the D08_SYUKKA row and set each H26A line's SYUKKA_FL
                ' back to 0. GROUP_CONCAT would read 0,0 for two lines, so exactly one line is
                ' expected.
                Assert.That(Val("SELECT GROUP_CONCAT(SYUKKA_FL) FROM D07_JYU_BD WHERE HIN_CD = 'H26A' AND JDATA_NO = " & no), [Is].EqualTo("0"))
            End Using
        Finally
            ' Removes D06's C14_ACTIVE_PG row even when an assertion fails.
            gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'D06'")
        End Try
    End Sub

    ''' <summary>
    ''' C15 saves the switch through its KousinUnyoDB (FkHb_C15.exe) as F5 does. The menu then shows オプション(O).
    ''' </summary>
    <Test>
    Public Sub C15_WebReportOnShowsTheMenusOption()
        Dim c15 As Type = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FkHb_C15.exe")).GetType("MiteRio.MDL_C15_001")
        Try
            TestServer.Login("C15")
            ' The arguments are keys, values, two empty lists and a string. The string slot holds
            ' whatever the method writes back through it and serves as the failure text; a 0
            ' return is expected.
            Dim args() As Object = {New List(Of String) From {"WR_OPTION"}, New List(Of String) From {"1"}, New List(Of String), New List(Of String), ""}
            Assert.That(c15.GetMethod("KousinUnyoDB").Invoke(Nothing, args), [Is].EqualTo(0), CStr(args(4)))
            ' The menu is opened under the LU43 login after C15 has stored WR_OPTION 1.
            TestServer.Login("LU43")
            Using ui As New Ui, menu As New frmSysMenu
                menu.Show()
                Application.DoEvents()
                Assert.That(menu.MainMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(t) t.Text = "オプション(&O)").Available, [Is].True, String.Join("/", ui.Messages))
            End Using
        Finally
            ' Writes WR_OPTION back to 0 under C15 and returns to the LU43 login, so other tests
            ' start with the switch off.
            TestServer.Login("C15")
            c15.GetMethod("KousinUnyoDB").Invoke(Nothing, {New List(Of String) From {"WR_OPTION"}, New List(Of String) From {"0"}, New List(Of String), New List(Of String), ""})
            TestServer.Login("LU43")
        End Try
    End Sub

    <Test>
    Public Sub SpdComm_EightDigitDateCellReadsAsThatDateAndIsNoChange()
        Dim sh As New FarPoint.Win.Spread.SheetView With {.RowCount = 1, .ColumnCount = 1}
        sh.Cells(0, 0).Value = "20250305"
        ' upd starts True, so a False afterwards shows SetCellValue_Date set it: writing the date
        ' the cell already holds counts as no change.
        Dim read As String = SpdComm.GetCellValue_Date(sh, 0, 0), upd As Boolean = True
        SpdComm.SetCellValue_Date(sh, 0, 0, "20250305", upd)
        Assert.That(read & "|" & upd, [Is].EqualTo("20250305|False"))
    End Sub
End Class
