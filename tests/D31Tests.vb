Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>Purchase entry D31 (FRM_D31_001) and its purchase-order detail lookup FRM_FK03_HTU_MEI.</summary>
<TestFixture>
Public Class D31Tests
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D31")
        ' Purchase slip class 110, supplier S31, order 3101 with one line of 5 x H31P at 100 =
        ' 500, and item H31M with unit 本 and price 250.
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KAIK_FUGO, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '110', N'仕入', '1', 1, 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE DENKU_CD = '110')",
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, EIG_TNT_CD, SIME_YMD1, SIYO_KBN) VALUES ('0001', 'S31', N'三一商事', N'三一', 'S31', '0001', 99, 1)",
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_CD, SIRSK_NM1, TAN_CD, HTU_STATE) VALUES ('0001', 3101, '     3101', '20260101', 'S31', N'三一商事', '0001', 2)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, TANI_NM, HSIR_TNK_NUKI, SIYO_KBN) VALUES ('0001', 'H31M', N'三一部材', N'本', 250, 1)",
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HTU_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN) VALUES ('0001', 3101, '     3101', 1, 1, '210', 'H31P', N'発注品', 5, 100, 500)")
    End Sub

    Private Shared Sub Key(ByVal frm As Form, ByVal name As String, ByVal text As String)
        Dim c As Control = Ui.Find(Of Control)(frm, name)
        c.Text = text
        ' Sends Enter through the protected OnKeyDown, as D11FormTests.Key does; Modified is not
        ' set here.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    Private Shared Function Shown() As FRM_D31_001
        Dim frm As New FRM_D31_001
        ' Uses the login made in Data; callers dispose the form through Using.
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
    End Function

    ''' <summary>New slip for S31 with one line (品番 hin, 金額 kin in the cells of line 1), F5; returns its slip number.</summary>
    Private Shared Function NewSlip(ByVal ui As Ui, ByVal hin As String, ByVal kin As Decimal) As String
        Using frm = Shown()
            Key(frm, "txtSirskCd", "S31")
            Dim sh = Sheet(frm)
            ' A line takes two sheet rows: row 0 column 3 is the item code, row 1 column 3 its
            ' name, column 5 the quantity 1, and columns 11 and 12 the price and amount, both kin;
            ' cells are set directly, not through the editor.
            sh.Cells(0, 3).Value = hin : sh.Cells(1, 3).Value = "品" & hin : sh.Cells(1, 5).Value = 1D : sh.Cells(1, 11).Value = kin : sh.Cells(1, 12).Value = kin
            ' F5 is clicked without setting Ui.Answer and without waiting; the slip is looked up
            ' once the form is closed.
            Ui.Click(frm, "btnF5")
        End Using
        ' Each test uses its own item code, so the join finds the one slip holding it; with none
        ' the result is "".
        Return Val("SELECT DEN_NO FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE B.HIN_CD = '" & hin & "'")
    End Function

    <Test>
    Public Sub F5_NewSlipWritesHeadAndLine()
        Using ui As New Ui
            Dim no As String = NewSlip(ui, "H31A", 1200)
            ' An empty number means no slip was saved; the collected messages show why.
            Assert.That(no, [Is].Not.Empty, String.Join("|", ui.Messages))
            ' Expected: supplier S31, person in charge 0001, slip class 110 from Data, and the
            ' amount 1200.
            Assert.That(Val("SELECT H.SIRSK_CD || '|' || H.TAN_CD || '|' || B.DENKU_CD || '|' || CAST(B.KIN AS INT) FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO WHERE H.DEN_NO = " & no),
                        [Is].EqualTo("S31|0001|110|1200"))
        End Using
    End Sub

    <Test>
    Public Sub F8_ReopenAndUpdateRewritesTheLine()
        Using ui As New Ui
            Dim no As String = NewSlip(ui, "H31U", 100)
            Using frm = Shown()
                Ui.Click(frm, "btnF8")
                ' F8, then the slip number and Enter, load the saved slip.
                Key(frm, "txtDenNo", no)
                Dim sh = Sheet(frm)
                Assert.That(sh.Cells(0, 3).Text, [Is].EqualTo("H31U"), String.Join("|", ui.Messages))
                ' The line's amount cell goes from 100 to 300.
                sh.Cells(1, 12).Value = 300D
                Ui.Click(frm, "btnF5")
            End Using
            ' "300/1": the line was rewritten in place, not added beside the old one.
            Assert.That(Val("SELECT CAST(KIN AS INT) || '/' || COUNT(*) FROM D32_SIR_BD WHERE HIN_CD = 'H31U'"), [Is].EqualTo("300/1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F9_DeleteRemovesTheSlip()
        Using ui As New Ui
            Dim no As String = NewSlip(ui, "H31D", 100)
            Using frm = Shown()
                Ui.Click(frm, "btnF9")
                Key(frm, "txtDenNo", no)
                Ui.Click(frm, "btnF5")
            End Using
            Assert.That(Val("SELECT COUNT(*) FROM D31_SIR_HD WHERE DEN_NO = " & no), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub ProductCodeBringsNameUnitAndPriceFromTheMaster()
        Using ui As New Ui, frm = Shown()
            Key(frm, "txtSirskCd", "S31")
            Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' Opens the editor on the item code cell (row 0, column 3), types H31M and closes it
            ' with HideEditor(False) so the form looks the item up.
            frm.GetType.GetMethod("ShowEditor", bf).Invoke(frm, {0, 3, False, False})
            CType(frm.GetType.GetField("m_curEditor", bf).GetValue(frm), Control).Text = "H31M"
            frm.GetType.GetMethod("HideEditor", bf).Invoke(frm, {False})
            Dim sh = Sheet(frm)
            ' Name, unit and price of H31M as Data inserted them.
            Assert.That(sh.Cells(1, 3).Text & "|" & sh.Cells(1, 6).Text & "|" & CInt(sh.Cells(1, 11).Value), [Is].EqualTo("三一部材|本|250"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub SupplierIsRequired()
        Using ui As New Ui, frm = Shown()
            ' An empty supplier code followed by Enter brings the message asking for the supplier
            ' code.
            Key(frm, "txtSirskCd", "")
            Assert.That(ui.Messages, Has.Member("仕入先コードを入力して下さい。"))
        End Using
    End Sub

    <Test>
    Public Sub HtuLookupReturnsTheChosenDetail()
        Using ui As New Ui, frm As New FRM_FK03_HTU_MEI
            frm.Show()
            Ui.Find(Of Control)(frm, "txtHtuNo_Fr").Text = "3101"
            Ui.Find(Of Control)(frm, "txtHtuNo_To").Text = "3101"
            Ui.Click(frm, "btnKensaku")
            ' Waits for the search started by btnKensaku before choosing.
            Ui.Wait(frm)
            Ui.Click(frm, "btnSentaku")
            Ui.Click(frm, "btnSentaku")
            ' The choice is left in the shared FK03HtuMei.m_SansyoInfo.
            Assert.That(FK03HtuMei.m_SansyoInfo.IsSelected, [Is].True, String.Join("|", ui.Messages))
            ' Order 3101, its detail 1.
            Assert.That(FK03HtuMei.m_SansyoInfo.SelData.HDATA_NO & "/" & FK03HtuMei.m_SansyoInfo.SelData.HMEI_SEQ, [Is].EqualTo("3101/1"))
        End Using
    End Sub

    <Test>
    Public Sub HtuLookupKeepsToTheTypedCustomer()
        Using ui As New Ui, frm As New FRM_FK03_HTU_MEI
            frm.Show()
            Ui.Find(Of Control)(frm, "txtHtuNo_Fr").Text = "3101"
            Ui.Find(Of Control)(frm, "txtHtuNo_To").Text = "3101"
            ' Order 3101 was set up with no customer, so a search for T31 finds nothing.
            Ui.Find(Of Control)(frm, "txtTokskCd").Text = "T31"
            Ui.Click(frm, "btnKensaku")
            Ui.Wait(frm)
            Assert.That(ui.Messages, [Is].EqualTo({"該当するデータがありません。"}))
        End Using
    End Sub

    <Test>
    Public Sub HtuNoFillsTheLinesAndF5ReceivesThem()
        Using ui As New Ui
            Using frm = Shown()
                ' Entering the order number fills the lines from order 3101.
                Key(frm, "txtHtuNo", "3101")
                Assert.That(Sheet(frm).Cells(0, 3).Text, [Is].EqualTo("H31P"), String.Join("|", ui.Messages))
                Ui.Click(frm, "btnF5")
            End Using
            ' The purchase line records the order and detail it came from and keeps the 500.
            Assert.That(Val("SELECT B.HDATA_NO || '/' || B.HMEI_SEQ || '/' || CAST(B.KIN AS INT) FROM D32_SIR_BD AS B WHERE B.HIN_CD = 'H31P'"), [Is].EqualTo("3101/1/500"), String.Join("|", ui.Messages))
            ' F5 also updates the order line: its NYUUKA_FL reads 1 afterwards.
            Assert.That(Val("SELECT NYUUKA_FL FROM D22_HTU_BD WHERE HDATA_NO = 3101"), [Is].EqualTo("1"))
        End Using
    End Sub
End Class
