Imports NUnit.Framework

''' <summary>The master import F01 through its own form, and the master classes it writes with.</summary>
<TestFixture>
Public Class F01Tests
    ''' <summary>Writes the lines (a header line first) as a Shift_JIS tab file, imports them as master number taisyo with the listed items checked, and returns the messages shown.</summary>
    Friend Shared Function Import(ByVal taisyo As Integer, ByVal lines() As String, ParamArray ByVal items() As String) As List(Of String)
        ' Logs in afresh on every call and disposes the form afterwards. The returned list holds
        ' the messages Ui collected during this one import.
        TestServer.Login("F01")
        Using ui As New Ui, frm As New FRM_F01_001
            frm.Show()
            Import(frm, taisyo, lines, items)
            Return ui.Messages
        End Using
    End Function

    ''' <summary>The same import on a form already shown.</summary>
    Friend Shared Sub Import(ByVal frm As FRM_F01_001, ByVal taisyo As Integer, ByVal lines() As String, ParamArray ByVal items() As String)
        ' One file per master number in the temp folder; a later import of the same number
        ' overwrites it.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "F01_" & taisyo & ".txt")
        IO.File.WriteAllLines(path, lines, Text.Encoding.GetEncoding(932))
        ' taisyo is the combo's item index. As the tests use it, 0 is customers, 1 sites, 2
        ' suppliers, 3 products, 4 units, 5 customer prices and 6 maintenance prices.
        Ui.Find(Of ComboBox)(frm, "cboTaisyo").SelectedIndex = taisyo
        Ui.Find(Of TextBox)(frm, "txtFilePath").Text = path
        For Each itm As ListViewItem In Ui.Find(Of ListView)(frm, "lvwItem").Items
            ' Sets every item, so any item checked by default is cleared unless listed. Texts must
            ' match exactly.
            itm.Checked = items.Contains(itm.Text)
        Next
        ' F5 runs the import; callers read its outcome only from the collected messages.
        Ui.Click(frm, "btnF5")
    End Sub

    <OneTimeSetUp>
    Public Sub Data()
        ' Adds the masters the imported rows refer to: category 01, account 01, warehouse S6,
        ' product H6A, tax codes A2 and Q2, customer F6T for special prices, and a permission row
        ' for program M54.
        Sql("INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL) VALUES ('0001', '01', N'現金', 1, 1)",
            "INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM) VALUES ('0001', '01', N'一般')",
            "INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_NM) VALUES ('0001', '01', N'一般')",
            "INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, KOZA_NM) VALUES ('0001', '01', N'当座')",
            "INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0001', 'M54', 127)",
            "INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) VALUES ('0001', '1', '01', N'機械')",
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM) VALUES ('0001', 'S6', N'六倉庫', N'六倉')",
            "INSERT INTO M72_SEIBI_BNR (KAISYA_CD, SEIBI_BNR_CD, SEIBI_BNR_NM) VALUES ('0001', '01', N'点検')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANPIN_FL) VALUES ('0001', 'H6A', N'六号機', N'六号', 1)",
            "INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN) VALUES ('A2', N'課税', 1)", "INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN) VALUES ('Q2', N'課税', 2)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'F6T', 'F6T', N'特価先', N'特価先')")
    End Sub

    <Test>
    Public Sub Toksk_ImportAddsThenUpdatesCustomers()
        ' The file names no billing customer, yet SEQSK_CD is expected to equal the customer's own
        ' code.
        Assert.That(Import(0, {"code", "F6A" & vbTab & "六商事" & vbTab & "六商"}, "名称１", "略名"), Has.Some.Contains("追加 1 件、更新 0 件"))
        Assert.That(Val("SELECT TOKSK_NM1 + '|' + TOKSK_RM + '|' + SEQSK_CD FROM M32_TOKSK WHERE TOKSK_CD = 'F6A'"), [Is].EqualTo("六商事|六商|F6A"))
        ' Only the name item is checked, so the update changes NM1. CNTER reads 1 after the add
        ' and one update.
        Assert.That(Import(0, {"code", "F6A" & vbTab & "六商事改"}, "名称１"), Has.Some.Contains("追加 0 件、更新 1 件"))
        Assert.That(Val("SELECT TOKSK_NM1 + '|' + CAST(CNTER AS VARCHAR) FROM M32_TOKSK WHERE TOKSK_CD = 'F6A'"), [Is].EqualTo("六商事改|1"))
    End Sub

    <Test>
    Public Sub Genba_ImportAddsSitesOfACustomer()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'F6G', 'F6G', N'現場元', N'現場元')")
        ' Site code 001 is stored as 000001, zero-padded to six digits. GetGenba with Nm_Like set
        ' to 番現, a middle part of the name, must find it and return 0.
        Assert.That(Import(1, {"code", "F6G" & vbTab & "001" & vbTab & "六番現場"}, "現場名１"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT GENBA_NM1 FROM M33_GENBA WHERE TOKSK_CD = 'F6G' AND GENBA_CD = '000001'"), [Is].EqualTo("六番現場"))
        Dim cls As New CLS_M33_Genba(gcnnMain), lst As New List(Of CLS_M33_Genba.gtypGenba), msg As String = ""
        cls.m_Joken.TokskCd = "F6G" : cls.m_Joken.Nm_Like = "番現"
        Assert.That(cls.GetGenba(lst, msg), [Is].EqualTo(0), msg)
        Assert.That(lst.Select(Function(g) g.CD), [Is].EqualTo({"000001"}))
    End Sub

    <Test>
    Public Sub Sirsk_ImportAddsSuppliers()
        Assert.That(Import(2, {"code", "S6A" & vbTab & "六工業" & vbTab & "六工"}, "仕入先名１", "仕入先略名"), Has.Some.Contains("追加 1 件"))
        ' SIHSK_CD is expected to take the supplier's own code, S6A.
        Assert.That(Val("SELECT SIRSK_NM1 + '|' + SIHSK_CD FROM M42_SIRSK WHERE SIRSK_CD = 'S6A'"), [Is].EqualTo("六工業|S6A"))
    End Sub

    <Test>
    Public Sub Sirsk_ImportTakesARegisteredCategoryCode()
        Assert.That(Import(2, {"code", "S6C" & vbTab & "01"}, "仕入先分類コード"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT SIRSK_BNR_CD FROM M42_SIRSK WHERE SIRSK_CD = 'S6C'"), [Is].EqualTo("01"))
    End Sub

    <Test>
    Public Sub SeibiTnk_ImportReplacesTheCategorysPrices()
        Assert.That(Import(6, {"code", "01" & vbTab & "H6A" & vbTab & "1500"}, "単価"), Has.Some.Contains("追加 1 件"))
        ' TANKA is cast to INT before VARCHAR so a decimal column prints as 1500.
        Assert.That(Val("SELECT HIN_CD + '|' + CAST(CAST(TANKA AS INT) AS VARCHAR) FROM M71_SEIBI_TANKA WHERE SEIBI_BNR_CD = '01'"), [Is].EqualTo("H6A|1500"))
    End Sub

    <Test>
    Public Sub TokskTnk_ImportAddsSpecialPrices()
        Assert.That(Import(5, {"code", "F6T" & vbTab & "H6A" & vbTab & "900"}, "販売単価"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT CAST(CAST(URI_TNK_NUKI AS INT) AS VARCHAR) FROM M54_TOKSK_HIN_TNK WHERE TOKSK_CD = 'F6T' AND HIN_CD = 'H6A'"), [Is].EqualTo("900"))
    End Sub

    <Test>
    Public Sub Hin_ImportAddsProducts()
        Assert.That(Import(3, {"code", "H6B" & vbTab & "七号機" & vbTab & "七号"}, "品名", "商品略名"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT HIN_NM FROM M52_HIN WHERE HIN_CD = 'H6B'"), [Is].EqualTo("七号機"))
    End Sub

    <Test>
    Public Sub Tanpin_ImportAddsUnits()
        Assert.That(Import(4, {"code", "H6A" & vbTab & "N1" & vbTab & "20260401" & vbTab & "S6"}, "在庫登録日", "初期倉庫コード"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT SOUKO_CD FROM M57_TANPIN WHERE HIN_CD = 'H6A' AND KANRI_NO = 'N1'"), [Is].EqualTo("S6"))
    End Sub

    <Test>
    Public Sub Tanpin_ALoneQuoteDateGetsTheStockStartDate()
        ' A lone double quote as the date is accepted, and the row gets the stock start date value
        ' instead of the quote.
        Assert.That(Import(4, {"code", "H6A" & vbTab & "N2" & vbTab & """" & vbTab & "S6"}, "在庫登録日", "初期倉庫コード"), Has.Some.Contains("追加 1 件"))
        Assert.That(Val("SELECT ST_KAZN_YMD FROM M57_TANPIN WHERE HIN_CD = 'H6A' AND KANRI_NO = 'N2'"), [Is].EqualTo("20200401"))
    End Sub

    <Test>
    Public Sub Tanpin_RefusesADisposalDateBeforeTheUnitsStock()
        Import(4, {"code", "H6A" & vbTab & "N3" & vbTab & "20260401" & vbTab & "S6"}, "在庫登録日", "初期倉庫コード")
        ' Unit N3 first gets a stock date. A later disposal date earlier than that date is then
        ' refused on the update.
        Assert.That(Import(4, {"code", "H6A" & vbTab & "N3" & vbTab & "20250401"}, "除却日"), Has.Some.Contains("除却日を登録できません"))
    End Sub

    <Test>
    Public Sub TokskTnk_RefusesABadPriceForAnExistingRow()
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM) VALUES ('0001', 'H6P', N'六価', N'六価')")
        Import(5, {"code", "F6T" & vbTab & "H6P" & vbTab & "500"}, "販売単価")
        ' The row exists from the first import, so the non-numeric price is refused on the update
        ' path.
        Assert.That(Import(5, {"code", "F6T" & vbTab & "H6P" & vbTab & "x"}, "販売単価"), Has.Some.Contains("が数値ではありません"))
    End Sub

    <Test>
    Public Sub Toksk_TakesACreditLimitAboveTheIntegerRange()
        ' 3000000000 is above Int32's maximum of 2147483647, so the value must survive in a wider
        ' type all the way to the insert.
        Assert.That(Import(0, {"code", "F6Y" & vbTab & "3000000000"}, "与信常備限度額"), Has.Some.Contains("追加 1 件"))
    End Sub

    <Test>
    Public Sub Toksk_RefusesMonth13InTheClosingDate()
        ' 1320 reads as month 13, day 20, and the month part must be 1 to 12.
        Assert.That(Import(0, {"code", "F6M" & vbTab & "1320"}, "本決算月日"), Has.Some.Contains("月部分が1～12ではありません"))
    End Sub

    <Test>
    Public Sub Toksk_RefusesATakenCodeAStaleCounterAndAGoneRow()
        TestServer.Login("F01")
        ' Drives the customer class directly, where 0 means success. A second insert of the same
        ' code returns -100.
        Dim cls As New CLS_M32_Toksk(gcnnMain), t As New CLS_M32_Toksk.gtypToksk, msg As String = ""
        t.Initialize()
        t.CD = "F6L" : t.NM1 = "x" : t.RM = "x" : t.SEQSK_CD = "F6L"
        Assert.That(cls.FncInsert(t, True, msg), [Is].EqualTo(0), msg)
        Assert.That(cls.FncInsert(t, True, msg), [Is].EqualTo(-100))
        ' Passing 5 as the expected counter, which the new row does not hold, also gives -100.
        ' After the delete, locking without a counter gives -150.
        Assert.That(cls.FncLockMyRec("F6L", msg, 5), [Is].EqualTo(-100))
        Assert.That(cls.FncDelete("F6L", True, msg), [Is].EqualTo(0), msg)
        Assert.That(cls.FncLockMyRec("F6L", msg), [Is].EqualTo(-150))
    End Sub

    <Test>
    Public Sub WrongFile_GetsTheImportsOwnMessage()
        ' A data line with one field while two items are checked is too short. A # in a supplier
        ' code is refused as a forbidden symbol.
        Assert.That(Import(0, {"code", "F6B"}, "名称１", "略名"), Has.Some.Contains("ファイルの項目数が足りません"))
        Assert.That(Import(2, {"code", "S6#" & vbTab & "x"}, "仕入先名１"), Has.Some.Contains("使用禁止記号が入っています"))
    End Sub
End Class
