Imports System.Reflection
Imports NUnit.Framework

''' <summary>The programs' jobs on the starting data of db/init.sql: the tests insert no slip category, product type, fiscal year, tax class, collection method or numbering row.</summary>
<TestFixture>
Public Class ShippedDataTests
    ''' <summary>
    ''' Binding flags for D11Enter's reflective call to Control.OnKeyDown, which is a protected
    ''' instance method and so is not public.
    ''' </summary>
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Inserts only the master rows the tests below name: customer T24, products H24 and H24B of
    ''' type 001 with tax code A2, warehouse S24, and product Z24 with ZAIKO_YOUHI 1, which the F02
    ''' test counts.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, GENKAKE_FL) VALUES ('0001', 'T24', N'二四商事', N'二四', 'T24', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_SYU_CD, KAZEI_URICD, URI_TNK1_NUKI, SIYO_KBN) VALUES ('0001', 'H24', N'単管', '001', 'A2', 500, 1), ('0001', 'H24B', N'クランプ', '001', 'A2', 120, 1)",
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM) VALUES ('0001', 'S24', N'二四倉庫', N'二四')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, TANPIN_FL, SIYO_KBN) VALUES ('0001', 'Z24', N'二四資材', N'二四', 1, 0, 1)")
    End Sub

    ''' <summary>
    ''' Runs once after all tests. It logs in again and calls FK01_FncClear_PGID, with an empty
    ''' second argument, for each program ID that the tests below log in as or open.
    ''' </summary>
    <OneTimeTearDown>
    Public Sub LogBackIn()
        TestServer.Login()
        For Each pg As String In {"D01", "D06", "D11", "D31", "DR57", "F01", "F02", "F71", "C30", "M42"}
            FK01_FncClear_PGID(pg, "")
        Next
    End Sub

    <Test>
    Public Sub SlipEntriesOpenOnTheShippedSlipCategories()
        ' FRM_D06_001 is loaded by reflection from FkHb_D06.exe in the test base directory. The
        ' other three forms are named directly with GetType.
        Dim d06 As Type = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FkHb_D06.exe")).GetType("MiteRio.FRM_D06_001")
        For Each t As Type In {GetType(FRM_D01_001), d06, GetType(FRM_D11_001), GetType(FRM_D31_001)}
            ' The program ID is the three characters after "FRM_". For example,
            ' "FRM_D11_001".Substring(4, 3) gives "D11", so each form opens under its own login.
            TestServer.Login(t.Name.Substring(4, 3))
            Using ui As New Ui, frm As Form = CType(Activator.CreateInstance(t), Form)
                frm.Show() : Application.DoEvents()
                ' A form opened on the starting data alone must raise no message. The type name is
                ' the failure text, so a failure shows which form it was.
                Assert.That(ui.Messages, [Is].Empty, t.Name)
            End Using
        Next
    End Sub

    <Test>
    Public Sub D06_SavesAnOrderOfTwoLines()
        Using ui As New Ui, frm As Form = D06FormTests.D06(ui)
            ' NewOrder fills the header with customer T24 and a first line of 3 of H24 at 100. The
            ' next three calls put H24B on the following line with quantity 2 and price 50, each
            ' cell addressed by sheet row and column.
            D06FormTests.NewOrder(frm, "T24", "H24", 3D, 100D)
            D06FormTests.Cell(frm, 2, 2, "txtEditorStr_Cd", "H24B")
            D06FormTests.Cell(frm, 3, 4, "txtEditorNum", 2D)
            D06FormTests.Cell(frm, 3, 10, "txtEditorNum", 50D)
            D06FormTests.Key(frm, "btnF5")
            Dim no As String = Val("SELECT MAX(JDATA_NO) FROM D06_JYU_HD WHERE TOKSK_CD = 'T24'")
            ' An empty MAX result is replaced by 0, so the query stays valid SQL and fails on its
            ' value, with the shown messages as failure text. Rows with an empty HIN_CD are left
            ' out, and both lines must carry slip category 410 and their quantities.
            Assert.That(Val("SELECT GROUP_CONCAT(DENKU_CD || ':' || HIN_CD || ':' || SUR, ' ') FROM D07_JYU_BD WHERE HIN_CD <> '' AND JDATA_NO = " & If(no = "", "0", no)), [Is].EqualTo("410:H24:3 410:H24B:2"), String.Join("|", ui.Messages))
        End Using
    End Sub

    ''' <summary>
    ''' Enters a value as a user would. Assigning Text from code clears Modified, so it is set back
    ''' to True. OnKeyDown with Enter is raised by reflection because it is protected, and DoEvents
    ''' lets queued UI work finish before the caller reads the result.
    ''' </summary>
    Private Shared Sub D11Enter(ByVal frm As FRM_D11_001, ByVal box As String, ByVal text As String)
        Dim t As TextBoxBase = Ui.Find(Of TextBoxBase)(frm, box)
        t.Text = text : t.Modified = True
        GetType(Control).GetMethod("OnKeyDown", F).Invoke(t, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    <Test>
    Public Sub D11_SavesTwoLinesAndDeletesASlipMadeWithoutAnOrder()
        TestServer.Login("D11")
        Using ui As New Ui, frm As New FRM_D11_001
            frm.Show() : Application.DoEvents()
            Ui.Click(frm, "btnF7")
            D11Enter(frm, "txtTokskCd", "T24")
            Assert.That(ui.Messages, [Is].Empty)
            ' Each call is row, column and value. Column 1 takes slip category 510, column 3 the
            ' product, column 7 the quantity and column 18 the price, and sheet rows 0 and 2 hold
            ' the two lines.
            D11FormTests.Cell(frm, 0, 1, "510") : D11FormTests.Cell(frm, 0, 3, "H24") : D11FormTests.Cell(frm, 0, 7, 3) : D11FormTests.Cell(frm, 0, 18, 500)
            D11FormTests.Cell(frm, 2, 1, "510") : D11FormTests.Cell(frm, 2, 3, "H24B") : D11FormTests.Cell(frm, 2, 7, 2) : D11FormTests.Cell(frm, 2, 18, 120)
            D11FormTests.F5(ui, frm)
            ' The newest T24 slip is taken as the one just saved, and its two bodies are counted
            ' by product code.
            Dim no As String = Val("SELECT MAX(DATA_NO) FROM D11_URI_HD WHERE TOKSK_CD = 'T24'")
            Assert.That(Val("SELECT COUNT(*) FROM D12_URI_BD WHERE HIN_CD IN ('H24', 'H24B') AND DATA_NO = " & no), [Is].EqualTo("2"), String.Join("|", ui.Messages))
            ' A JDATA_NO of 0 shows that the slip is tied to no order.
            Assert.That(Val("SELECT JDATA_NO FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("0"))
            ' After btnF9, entering the saved slip's DEN_NO loads it again. The second F5 must
            ' then delete it, leaving no header with that DATA_NO.
            Ui.Click(frm, "btnF9")
            D11Enter(frm, "txtDenNo", Val("SELECT DEN_NO FROM D11_URI_HD WHERE DATA_NO = " & no))
            D11FormTests.F5(ui, frm)
            Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub C01_StartedAsTheMenuStartsIt_CreatesCompany0002From9999()
        Dim msg As String = ""
        ' gstrPgID is set before FK01_Initialize, which gets the argument array the menu would
        ' pass. The call returns 0 on success, and msg becomes the failure text otherwise.
        gstrPgID = "C01"
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "9999", "0001"}), [Is].EqualTo(0), msg)
        Using ui As New Ui, frm As New FRM_C01_001
            frm.Show() : Application.DoEvents()
            Assert.That(ui.Messages, [Is].Empty)
            ' Company 0002 is entered with a name and 3 in txtKessanMd, and btnF10 must then
            ' report the expected message.
            Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = "0002"
            Ui.Find(Of TextBox)(frm, "txtKaisyaNm").Text = "二号建設"
            Ui.Find(Of TextBox)(frm, "txtKessanMd").Text = "3"
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Has.Member("会社データを作成しました。"))
        End Using
        ' Each listed table must hold as many rows for 0002 as for 9999, and that count must not
        ' be "0". This way, copying an empty template does not pass.
        For Each tb As String In {"C06_DENKU", "C12_PROGRAM", "C15_UNYO", "M62_HIN_SYU", "M29_TANTO"}
            Assert.That(Val("SELECT COUNT(*) FROM " & tb & " WHERE KAISYA_CD = '0002'"), [Is].EqualTo(Val("SELECT COUNT(*) FROM " & tb & " WHERE KAISYA_CD = '9999'")).And.Not.EqualTo("0"), tb)
        Next
        ' Initialising again under D11 for company 0002 must also return 0, which shows the new
        ' company can be started. TestServer.Login then runs as in the other tests.
        gstrPgID = "D11"
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "0002", "0001"}), [Is].EqualTo(0), msg)
        TestServer.Login()
    End Sub

    <Test>
    Public Sub C30_OpensAndDeletesTheOldestClosedYear()
        TestServer.Login("C30")
        ' The Yes answer covers confirmations. The 50 ms timer clicks btnOK on FRM_C30_002
        ' whenever it is visible, because that modal dialog would otherwise hold the test waiting
        ' for input.
        Using ui As New Ui With {.Answer = DialogResult.Yes}, frm As New FRM_C30_001, t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.OfType(Of FRM_C30_002).FirstOrDefault()
                                   If dlg IsNot Nothing AndAlso dlg.Visible Then Ui.Click(dlg, "btnOK")
                               End Sub
            t.Start()
            frm.Show() : Application.DoEvents()
            Assert.That(ui.Messages, [Is].Empty)
            ' The combo shows the year with slashes, so a text like "2024/03/31" becomes
            ' "20240331" to match SETL_YMD. Exactly one C02_HANB_NDO row must carry that date.
            Dim oldest As String = Ui.Find(Of Control)(frm, "cboDelNend").Text.Replace("/", "")
            Assert.That(Val("SELECT COUNT(*) FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD = '" & oldest & "'"), [Is].EqualTo("1"))
            Ui.Click(frm, "btnF5")
            ' Has.Some.Contains passes when any message contains the text, so other messages may
            ' appear around it.
            Assert.That(ui.Messages, Has.Some.Contains("データを削除しました。"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F71_ListRunsOnTheDefaultMonth()
        ' The template company 9999 holds the shipped settings and no slips of other tests.
        Dim msg As String = "", wrn As String = ""
        gstrPgID = "F71"
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "9999", "0001"}), [Is].EqualTo(0), msg)
        Dim ymd As String
        Using ui As New Ui, frm As New FRM_F71_001
            frm.Show() : Application.DoEvents()
            ' Com06_99toDD turns the shown year-month plus the closing day from FK01.gunyKESSAN_D
            ' into a full date. That date must be the last day of the previous month; for example,
            ' a run in March 2025 expects "20250228", which is 1 March 2025 minus one day.
            ymd = Com06.Com06_99toDD(Ui.Find(Of Control)(frm, "txtKessanYm").Text & FK01.gunyKESSAN_D)
        End Using
        Assert.That(ymd, [Is].EqualTo(New Date(Now.Year, Now.Month, 1).AddDays(-1).ToString("yyyyMMdd")))
        ' The list is written to a fresh temp file, and m_ListOnly is set before KessanList_Make
        ' runs.
        MDL_F71_001.m_ListPath = IO.Path.GetTempFileName()
        MDL_F71_001.m_ListOnly = True
        Assert.That(MDL_F71_001.KessanList_Make(msg), [Is].EqualTo(0), msg)
        ' m_frmSyori is found on MDL_Main by name and set with a Nothing target, so it is a shared
        ' field. FncKessanSyori then finds an FRM_COM09_001 built over a throwaway owner form.
        Dim main As FieldInfo = GetType(FRM_F71_001).Assembly.GetType("MiteRio.MDL_Main").GetField("m_frmSyori")
        Using frm As New Form
            main.SetValue(Nothing, New FRM_COM09_001(frm, True, {"1", "2"}))
            Assert.That(MDL_F71_001.FncKessanSyori(ymd, msg, wrn), [Is].EqualTo(0), msg)
        End Using
        ' Index 1, the second line of the list file, must start with the expected heading and a
        ' tab.
        Assert.That(IO.File.ReadAllLines(MDL_F71_001.m_ListPath)(1), Does.StartWith("受注No" & vbTab))
        TestServer.Login()
    End Sub

    <Test>
    Public Sub F02_OpeningStockRowsCarryTheStockStartDate()
        TestServer.Login("F02")
        Using ui As New Ui, frm As New FRM_F02_001
            frm.Show()
            Ui.Find(Of TextBox)(frm, "txtSoukoCd").Text = "S24"
            Ui.Find(Of TextBox)(frm, "txtHinCd").Text = "Z24"
            ' The check box is cleared so that Z24, which has no stock rows in this fixture, still
            ' comes back as row 0 of the search.
            Ui.Find(Of CheckBox)(frm, "chkJogaiZero").Checked = False
            Ui.Click(frm, "btnF5")
            ' Quantity 4 is written straight into the grid's bound DataTable, and btnF10 then
            ' saves it.
            CType(Ui.Find(Of DataGridView)(frm, "dgvZaiko").DataSource, DataTable).Rows(0)("SUR") = 4
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        Dim kaisi As String = Val("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'ZAIKO_KAISI_YMD'")
        ' The start date is first checked to be non-empty. Otherwise the expected "|" would match
        ' a row whose two dates are both empty.
        Assert.That(kaisi, [Is].Not.Empty)
        Assert.That(Val("SELECT DEN_YMD || '|' || INOUT_YMD FROM R31_SOUKO_HIN WHERE SOUKO_CD = 'S24' AND HIN_CD = 'Z24'"), [Is].EqualTo(kaisi & "|" & kaisi))
    End Sub

    <Test>
    Public Sub DR57_ShowsAMaintenanceSalesSlipWithLines()
        Sql("INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1) VALUES ('0001', 2424, 24, 'T24', N'二四商事')",
            "INSERT INTO D57_SEIBIURI_HD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD, MEMO) VALUES ('0001', 2424, 2424, 2424, '20261210', N'二四メモ')",
            "INSERT INTO D58_SEIBIURI_BD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, KENSYU_DATA_NO, KENSYU_MEI_SEQ, MESSON_SUR, MESSON_GENTANKA) VALUES ('0001', 2424, 1, 2424, 1, 1, 300), ('0001', 2424, 2, 2424, 2, 0, 0)",
            "INSERT INTO DR57_SEIBIURI_HD_LOG (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD, MEMO, LOG_FL) VALUES ('0001', 2424, 2424, 2424, '20261201', N'二四メモ', 1)",
            "INSERT INTO DR58_SEIBIURI_BD_LOG (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, KENSYU_DATA_NO, KENSYU_MEI_SEQ, MESSON_SUR, MESSON_GENTANKA) VALUES ('0001', 2424, 1, 2424, 1, 1, 300)")
        ' Slip 2424 has a current header with two bodies and one logged header with one logged
        ' body. After the slip is loaded, lblRirekiCnt must read "2".
        Using ui As New Ui, frm As MaintenanceSalesForm = Ui.Shown(Of MaintenanceSalesForm)("DR57")
            Dim txt As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo")
            txt.Text = "2424" : txt.Modified = True
            ' The key handler is called directly with Enter after Text and Modified are set, as
            ' D11Enter does through OnKeyDown.
            Ui.Invoke(frm, "txtDenNo_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(frm.Controls.Find("lblRirekiCnt", True)(0).Text, [Is].EqualTo("2"))
        End Using
    End Sub

    <Test>
    Public Sub DL18_BillingDetailShowsWholeYenAmounts()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, JIGYOU_CD, GENKAKE_FL, SIME_YMD1, SEK_PRN_FL, SIYO_KBN, SEIQ_SIM_YMD, SIME_TIME) VALUES " &
                "('0001', 'T24D', 'T24D', N'二四建設', N'二四建', 'ﾆｼ', '" & gstrInpJigyou & "', 1, 99, 1, 1, '20261299', '2026-12-31 10:00:00')",
            "INSERT INTO LU10_SEIQ (KAISYA_CD, SEQSK_CD) VALUES ('0001', 'T24D')",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 2424, 2424, '20261210', '20261299', 'T24D', 'T24D', 1)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, IKKATUZEI, ZEIRIT) VALUES ('0001', 2424, 1, 1, '510', 'H24', N'単管', 4, 500, 2000, 2000, 200, 10)",
            "INSERT INTO R12_SEIQ (KAISYA_CD, DATA_NO, DENKU_CD, DEN_BNR_CD, SEIQ_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL, ZEIOFF, IKKATUZEI) VALUES ('0001', 2424, '510', '5', '20261299', 'T24D', 'T24D', 1, 2000, 200)")
        ' The Finally clears DL18 even when an assertion inside fails.
        Try
            Using ui As New Ui, frm As InvoicePrintForm = Ui.Shown(Of InvoicePrintForm)("DL18")
                Ui.Find(Of Control)(frm, "txtSimeDate").Text = "20261231"
                Ui.Find(Of Control)(frm, "txtSeqskCdFr").Text = "T24D"
                Ui.Find(Of Control)(frm, "txtSeqskCdTo").Text = "T24D"
                Ui.Click(frm, "btnSearch")
                Ui.Click(frm, "btnF6")
                Assert.That(ui.Messages, [Is].Empty)
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is FRM_FK26_SEIQ)
                ' The detail dialog must show the sales amount with tax as 2,200 and the tax as
                ' 200. The 2,200 is the inserted body's KIN of 2000 plus its IKKATUZEI of 200.
                Assert.That(Ui.Find(Of Control)(dlg, "lblKonkaiUri_Komi").Text & "|" & Ui.Find(Of Control)(dlg, "lblKonkaiZei").Text, [Is].EqualTo("2,200|200"))
                dlg.Close()
            End Using
        Finally
            FK01_FncClear_PGID("DL18", "")
        End Try
    End Sub

    <Test>
    Public Sub F01_ImportsProductsAndCustomersOnTheShippedMasters()
        ' Product and customer classes are the user's own, registered with M21.
        Sql("INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) SELECT '0001', '1', 'B24', N'二四分類' WHERE NOT EXISTS (SELECT 1 FROM M51_HIN_BNR WHERE KAISYA_CD = '0001' AND HIN_BNR_KBN = '1')",
            "INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM) SELECT '0001', 'B24', N'二四' WHERE NOT EXISTS (SELECT 1 FROM M31_TOKSK_BNR WHERE KAISYA_CD = '0001')")
        ' Each import row carries only a code, a name and a short name. So A2|Q2 for H24I and
        ' collection code 01 for T24I must come from the starting data.
        Dim msgs As List(Of String) = F01Tests.Import(3, {"code", "H24I" & vbTab & "二四号機" & vbTab & "二四号"}, "品名", "商品略名")
        Assert.That(msgs, Has.Some.Contains("追加 1 件"), String.Join("|", msgs))
        Assert.That(Val("SELECT KAZEI_URICD || '|' || KAZEI_SIRCD FROM M52_HIN WHERE HIN_CD = 'H24I'"), [Is].EqualTo("A2|Q2"))
        msgs = F01Tests.Import(0, {"code", "T24I" & vbTab & "二四商会" & vbTab & "二四会"}, "名称１", "略名")
        Assert.That(msgs, Has.Some.Contains("追加 1 件"), String.Join("|", msgs))
        Assert.That(Val("SELECT KAISYU_CD1 FROM M32_TOKSK WHERE TOKSK_CD = 'T24I'"), [Is].EqualTo("01"))
    End Sub

    <Test>
    Public Sub M42_RegistersASupplierWithTheShippedCollectionMethod()
        Using ui As New Ui, frm As FRM_M42_001 = Ui.Shown(Of FRM_M42_001)("M42")
            ' Yes is set beforehand, so any confirmation raised on save is accepted.
            ui.Answer = DialogResult.Yes
            Ui.Find(Of Control)(frm, "txtCd").Text = "S24"
            ' Validated is invoked directly, because setting Text from code does not raise it.
            Ui.Invoke(frm, "txtCd_Validated", frm, EventArgs.Empty)
            Dim txt As TextBox = Ui.Find(Of TextBox)(frm, "txtNm1")
            txt.Text = "二四工業" : txt.Modified = True
            Ui.Find(Of Control)(frm, "txtRm").Text = "二四工業"
            Ui.Find(Of Control)(frm, "txtEigTntCd").Text = "0001"
            Ui.Find(Of Control)(frm, "txtKaisyuCd1").Text = "01"
            Ui.Click(frm, "btnF5")
            ' Ui.Wait runs before the query, so the save has finished when the table is read.
            Ui.Wait(frm)
            Assert.That(Val("SELECT KAISYU_CD1 FROM M42_SIRSK WHERE SIRSK_CD = 'S24'"), [Is].EqualTo("01"), String.Join("|", ui.Messages))
        End Using
    End Sub
End Class
