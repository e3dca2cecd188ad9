Imports NUnit.Framework

''' <summary>The order (D06/D07) and shipment (D08) classes that D06, F16 and F71 call.</summary>
<TestFixture>
Public Class D06D08ClassTests
    ''' <summary>
    ''' Fails the test with the connection's error text unless ExecuteAdapter returns Ok, then
    ''' returns the first cell of the first row. A query with no rows throws here instead of
    ''' returning Nothing, so callers use COUNT, SUM or a key known to exist.
    ''' </summary>
    Private Shared Function Value(ByVal query As String) As Object
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(query, ds), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Return ds.Tables(0).Rows(0)(0)
    End Function

    ''' <summary>
    ''' Runs once for the fixture. The numbering row for DEN_BNR_CD '4' is deleted and inserted
    ''' again so every run starts from the same row. Quotation 60601 is seeded with one line
    ''' (MMEI_SEQ 1) for the relay test, and 60602 with no lines for the delete test.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D06")
        Sql("DELETE FROM C03_SAIBANOYA WHERE DEN_BNR_CD = '4'",
            "INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) VALUES ('0001', '4', 0, 60000, 60000, 1, 999999)",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, TOKSK_CD) VALUES ('0001', 60601, '    60601', 'T06')",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO) VALUES ('0001', 60601, 1, 1)",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, TOKSK_CD) VALUES ('0001', 60602, '    60602', 'T06')")
    End Sub

    ''' <summary>init.sql's input-date limits ("0") would refuse every order.</summary>
    <SetUp>
    Public Sub NoDateLimits()
        TestServer.Login("D06")
        ' These run before every test and come after Login, so whatever the login leaves in them
        ' is overwritten each time.
        gunyINP_MIN_YMD_JYUHTU = "" : gunyINP_MAX_YMD_JYUHTU = ""
    End Sub

    ''' <summary>A header with one rental line and its basic charge, as D06's F5 hands it over.</summary>
    Private Shared Function NewOrder() As CLS_D06_Jyu.gtypJyuHd
        Dim hd As New CLS_D06_Jyu.gtypJyuHd
        hd.Initialize()
        hd.KAISYA_CD = gstrKaiCd : hd.DEN_YMD = "20261214" : hd.TOKSK_CD = "T06" : hd.TOKSK_NM1 = "六商事" : hd.INPMAN = gstrInpMan
        Dim bd As New CLS_D06_Jyu.gtypJyuBd
        bd.Initialize()
        ' KIN is filled in by hand as SUR x TANKA, 3 x 100 = 300, which is the figure read back
        ' later.
        bd.LINE_NO = 1 : bd.DENKU_CD = "410" : bd.HIN_CD = "H06" : bd.HIN_NM1 = "足場板" : bd.SUR = 3 : bd.TANKA = 100 : bd.KIN = 300 : bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
        ' The basic charge rides on the same line as KihonLine, 3 x 50 = 150, also marked Add.
        ' This is why one entered line yields two D07_JYU_BD rows.
        bd.KihonLine.TANKA = 50 : bd.KihonLine.KIN = 150 : bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
        hd.Bd.Add(bd)
        Return hd
    End Function

    ''' <summary>
    ''' The lines are prepared first with SetBdList_DenpyoZei, using hd's own TAX_PROC_FL and
    ''' GENKAKE_FL, rounding Down and an empty second header; only then is the order inserted.
    ''' Either step returning non-zero fails the test with msg.
    ''' </summary>
    Private Shared Function Insert(ByVal cls As CLS_D06_Jyu, ByRef hd As CLS_D06_Jyu.gtypJyuHd) As Integer
        Dim msg As String = "", wrn As String = ""
        Assert.That(cls.SetBdList_DenpyoZei(hd.TAX_PROC_FL, FKDef.genmTaxHsuFl.Down, hd.GENKAKE_FL, False, Nothing, hd, New CLS_D06_Jyu.gtypJyuHd, msg), [Is].EqualTo(0), msg)
        Assert.That(cls.InsertOneDenpyo(hd, gcnnMain.GetSvrTime(False), True, msg, wrn), [Is].EqualTo(0), msg)
        ' hd is ByRef, so the numbers the insert writes into it reach the caller, whose asserts
        ' also read hd.JYU_NO and hd.Bd(0).JMEI_SEQ.
        Return hd.JDATA_NO
    End Function

    <Test>
    Public Sub Register_NumbersTheOrderAndWritesHeaderLineAndBasicCharge()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), got As New CLS_D06_Jyu.gtypJyuHd, msg As String = ""
        Dim no As Integer = Insert(cls, hd)
        Assert.That(cls.GetOneDenpyo(no, got, msg), [Is].EqualTo(0), msg)
        Assert.That(got.JYU_NO, [Is].EqualTo(hd.JYU_NO).And.Not.Empty)
        Assert.That(got.TOKSK_NM1, [Is].EqualTo("六商事"))
        Assert.That(got.Bd.Count, [Is].EqualTo(1))
        Assert.That(got.Bd(0).KIN, [Is].EqualTo(300D))
        ' The basic charge comes back attached to its line, not as a second Bd entry, which is why
        ' Bd.Count is 1.
        Assert.That(got.Bd(0).KihonLine.ExistLine And got.Bd(0).KihonLine.KIN = 150D)
        Assert.That(Value("SELECT COUNT(*) FROM D07_JYU_BD WHERE JDATA_NO = " & no), [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub Register_FromAQuotation_MarksTheQuotationRelayed()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder()
        hd.MDATA_NO = 60601 : hd.MIT_NO = "60601"
        Dim bd As CLS_D06_Jyu.gtypJyuBd = hd.Bd(0)
        ' This ties the line to the seeded quotation line MMEI_SEQ 1, whose JYU_SUMI_FL is checked
        ' below. The edited copy is assigned back into Bd.
        bd.MMEI_SEQ_for_JyuSumiFlUpd = 1 : hd.Bd(0) = bd
        Insert(cls, hd)
        Assert.That(Value("SELECT JYU_RELAY_FL FROM D01_MIT_HD WHERE MDATA_NO = 60601"), [Is].EqualTo(1))
        Assert.That(Value("SELECT JYU_SUMI_FL FROM D02_MIT_BD WHERE MDATA_NO = 60601"), [Is].EqualTo(CInt(FKDef.genmJyuSumiFl.JyutyuZumi)))
    End Sub

    <Test>
    Public Sub Edit_UpdatesLinesAndRefusesAStaleCounter()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), old As New CLS_D06_Jyu.gtypJyuHd, msg As String = ""
        Dim no As Integer = Insert(cls, hd)
        Assert.That(cls.GetOneDenpyo(no, old, msg), [Is].EqualTo(0), msg)
        ' Clone leaves old exactly as read, counter included, for the stale update below.
        Dim edit As CLS_D06_Jyu.gtypJyuHd = old.Clone, bd As CLS_D06_Jyu.gtypJyuBd = edit.Bd(0)
        ' The line goes to 5 units (KIN 500) marked Upd while its basic charge is marked Del, so
        ' SUM(KIN) below is 500, not 500 + 150.
        edit.KENMEI = "改修" : bd.SUR = 5 : bd.KIN = 500 : bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd : bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del : edit.Bd(0) = bd
        Assert.That(cls.UpdateOneDenpyo(edit, gcnnMain.GetSvrTime(False), True, msg), [Is].EqualTo(0), msg)
        Assert.That(Value("SELECT KENMEI FROM D06_JYU_HD WHERE JDATA_NO = " & no), [Is].EqualTo("改修"))
        Assert.That(Value("SELECT SUM(KIN) FROM D07_JYU_BD WHERE JDATA_NO = " & no), [Is].EqualTo(500D))
        ' old was read before the first update, so sending it again is refused with -100 and a
        ' message instead of overwriting the edit.
        Assert.That(cls.UpdateOneDenpyo(old, gcnnMain.GetSvrTime(False), True, msg), [Is].EqualTo(-100))
        Assert.That(msg, Does.Contain("更新処理が行われています"))
    End Sub

    <Test>
    Public Sub SlipTax_AddsATaxLineAfterTheLines()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), bd As CLS_D06_Jyu.gtypJyuBd = hd.Bd(0), msg As String = ""
        ' DenSoto with KAZEI_CD 1 at rate 10 is set on both the line and its basic charge; this
        ' test writes nothing to the database.
        hd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto : bd.KAZEI_CD = "1" : bd.ZEIRIT = 10 : bd.KihonLine.KAZEI_CD = "1" : bd.KihonLine.ZEIRIT = 10 : hd.Bd(0) = bd
        Assert.That(cls.SetBdList_DenpyoZei(hd.TAX_PROC_FL, FKDef.genmTaxHsuFl.Down, FKDef.genmGenKakeFl.Kake, False, Nothing, hd, New CLS_D06_Jyu.gtypJyuHd, msg), [Is].EqualTo(0), msg)
        ' One tax line is appended after the single entered line, giving 2 entries; the basic
        ' charge adds no entry.
        Assert.That(hd.Bd.Count, [Is].EqualTo(2))
        Assert.That(hd.Bd(1).DENKU_CD, [Is].EqualTo("961"))
        ' The tax line takes LINE_NO gunyTAX_LAST_LINE_NO, not 2, while its JMEI_SEQ continues at
        ' 2.
        Assert.That(hd.Bd(1).LINE_NO, [Is].EqualTo(gunyTAX_LAST_LINE_NO))
        Assert.That(hd.Bd(1).JMEI_SEQ, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub JyuNoCheck_FindsAnExistingNumberOnly()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), lst As New List(Of CLS_D06_Jyu.gtypJyuHd), msg As String = ""
        Insert(cls, hd)
        ' Initialize clears earlier conditions, and a range whose From and To are both the new
        ' JYU_NO must match exactly one order, which Single enforces.
        cls.m_Joken.Initialize() : cls.m_Joken.JyuNo_Fr = hd.JYU_NO : cls.m_Joken.JyuNo_To = hd.JYU_NO
        Assert.That(cls.GetDenpyoLst(lst, msg, True), [Is].EqualTo(CInt(CLS_D06_Jyu.MyResults.ARI)))
        Assert.That(lst.Single.JDATA_NO, [Is].EqualTo(hd.JDATA_NO))
        cls.m_Joken.JyuNo_Fr = "999998" : cls.m_Joken.JyuNo_To = "999998"
        ' A range holding only 999998 is expected to return 15 instead of ARI.
        Assert.That(cls.GetDenpyoLst(lst, msg, True), [Is].EqualTo(15))
    End Sub

    <Test>
    Public Sub Ship_WritesShipmentsAndTheShippedFlag()
        Dim cls As New CLS_D06_Jyu(gcnnMain), sk As New CLS_D08_Syukka(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), msg As String = ""
        Dim no As Integer = Insert(cls, hd)
        Dim s As New CLS_D08_Syukka.gtypSyukka
        s.Initialize()
        ' The shipment reuses the order's JDATA_NO as its SYUKKA_DATA_NO and points at the order's
        ' first line through JMEI_SEQ.
        s.KAISYA_CD = gstrKaiCd : s.SYUKKA_DATA_NO = no : s.JDATA_NO = no : s.JMEI_SEQ = hd.Bd(0).JMEI_SEQ : s.SYUKKA_SUR = 3 : s.HIN_CD = "H06" : s.DENKU_CD = "B10"
        Assert.That(sk.Insert_D08_SYUKKA(s, gcnnMain.GetSvrTime(False), msg), [Is].EqualTo(0), msg)
        s.SYUKKA_SUR = 2
        Assert.That(sk.Update_D08_SYUKKA(s, gcnnMain.GetSvrTime(False), msg), [Is].EqualTo(0), msg)
        Dim lst As New List(Of CLS_D08_Syukka.gtypSyukka)
        sk.m_Joken.JDataNo_Fr = no : sk.m_Joken.JDataNo_To = no
        Assert.That(sk.GetDenpyoLst(lst, msg), [Is].EqualTo(0), msg)
        Assert.That(lst.Single.SYUKKA_SUR, [Is].EqualTo(2D))
        ' A D08 row exists but the line's SYUKKA_FL is still unset, so the header flag comes out
        ' 0; it follows the lines' flags, not the shipment rows.
        Assert.That(cls.Update_D06_JYU_HD_SyukkaAllFl(gstrKaiCd, no, gcnnMain.GetSvrTime(False), msg), [Is].EqualTo(0), msg)
        Assert.That(Value("SELECT SYUKKA_ALL_FL FROM D06_JYU_HD WHERE JDATA_NO = " & no), [Is].EqualTo(0))
        Assert.That(gcnnMain.RunSql("UPDATE D07_JYU_BD SET SYUKKA_FL = 1 WHERE JDATA_NO = " & no), [Is].EqualTo(Com01Err.Ok))
        Assert.That(cls.Update_D06_JYU_HD_SyukkaAllFl(gstrKaiCd, no, gcnnMain.GetSvrTime(False), msg), [Is].EqualTo(0), msg)
        Assert.That(Value("SELECT SYUKKA_ALL_FL FROM D06_JYU_HD WHERE JDATA_NO = " & no), [Is].EqualTo(1))
        Dim got As New CLS_D06_Jyu.gtypJyuHd
        Assert.That(cls.GetOneDenpyo(no, got, msg), [Is].EqualTo(0), msg)
        Assert.That(got.Bd(0).SyukkaCnt, [Is].EqualTo(1))
    End Sub

    ''' <summary>Inserts an order with one shipment (and its stock posting) and returns it as read back.</summary>
    Private Shared Function Shipped(ByVal mDataNo As Integer) As CLS_D06_Jyu.gtypJyuHd
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder(), got As New CLS_D06_Jyu.gtypJyuHd, msg As String = ""
        hd.MDATA_NO = mDataNo
        Dim no As Integer = Insert(cls, hd)
        Sql("INSERT INTO D08_SYUKKA (KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, SYUKKA_SUR) VALUES ('0001', " & no & ", " & no & ", 1, 3)",
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, DEN_BNR_CD, DATA_NO, SYUKKA_DATA_NO, HIN_CD, SUR) VALUES ('0001', '5', " & no & ", " & no & ", 'H06', -3)",
            "UPDATE D07_JYU_BD SET SYUKKA_FL = 1 WHERE JDATA_NO = " & no, "UPDATE D06_JYU_HD SET SYUKKA_ALL_FL = 1 WHERE JDATA_NO = " & no)
        Assert.That(cls.GetOneDenpyo(no, got, msg), [Is].EqualTo(0), msg)
        Return got
    End Function

    <Test>
    Public Sub Delete_RemovesOrderShipmentsAndStockAndReleasesTheQuotation()
        Dim hd As CLS_D06_Jyu.gtypJyuHd = Shipped(60602), msg As String = ""
        Assert.That(Value("SELECT JYU_RELAY_FL FROM D01_MIT_HD WHERE MDATA_NO = 60602"), [Is].EqualTo(1))
        Assert.That(New CLS_D06_Jyu(gcnnMain).DeleteOneDenpyo(New CLS_D11_Uri(gcnnMain), hd, New List(Of CLS_D11_Uri.gtypUriHd), gcnnMain.GetSvrTime(False), True, msg), [Is].EqualTo(0), msg)
        For Each t As String In {"D06_JYU_HD", "D07_JYU_BD", "D08_SYUKKA", "R31_SOUKO_HIN"}
            ' R31_SOUKO_HIN rows were inserted keyed by SYUKKA_DATA_NO, which Shipped made equal
            ' to JDATA_NO, so one number checks all four tables.
            Assert.That(Value("SELECT COUNT(*) FROM " & t & " WHERE " & If(t.StartsWith("R31"), "SYUKKA_DATA_NO", "JDATA_NO") & " = " & hd.JDATA_NO), [Is].EqualTo(0), t)
        Next
        Assert.That(Value("SELECT JYU_RELAY_FL FROM D01_MIT_HD WHERE MDATA_NO = 60602"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub CancelShipment_RemovesShipmentsAndMarksTheOrderUnshipped()
        Dim hd As CLS_D06_Jyu.gtypJyuHd = Shipped(0), sk As New CLS_D08_Syukka(gcnnMain), msg As String = ""
        ' A counter one past the stored CNTER is refused with -100; the matching CNTER then
        ' succeeds.
        Assert.That(sk.SyukkaTorikesiProc(hd, hd.CNTER + 1, Nothing, True, gcnnMain.GetSvrTime(False), True, msg), [Is].EqualTo(-100))
        Assert.That(sk.SyukkaTorikesiProc(hd, hd.CNTER, New List(Of CLS_D11_Uri.gtypUriHd), True, gcnnMain.GetSvrTime(False), True, msg), [Is].EqualTo(0), msg)
        Assert.That(Value("SELECT COUNT(*) FROM D08_SYUKKA WHERE JDATA_NO = " & hd.JDATA_NO), [Is].EqualTo(0))
        ' With flags of 0 or 1, a total of 0 proves in one query that every line and the header
        ' are back to unshipped.
        Assert.That(Value("SELECT SUM(SYUKKA_FL) + MAX(H.SYUKKA_ALL_FL) FROM D07_JYU_BD AS B INNER JOIN D06_JYU_HD AS H ON H.JDATA_NO = B.JDATA_NO WHERE B.JDATA_NO = " & hd.JDATA_NO), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub History_IsWrittenWhenRirekiKbnIsOn()
        Dim cls As New CLS_D06_Jyu(gcnnMain), hd As CLS_D06_Jyu.gtypJyuHd = NewOrder()
        ' gunyRIREKI_KBN is global, so Finally restores No to keep the other tests from writing
        ' history.
        gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes
        Try
            Dim no As Integer = Insert(cls, hd)
            Assert.That(Value("SELECT LOG_FL FROM DR06_JYU_HD_LOG WHERE JDATA_NO = " & no), [Is].EqualTo(CInt(FKDef.genmLogKbn.Insert)))
            Assert.That(Value("SELECT COUNT(*) FROM DR07_JYU_BD_LOG WHERE JDATA_NO = " & no), [Is].EqualTo(2))
        Finally
            gunyRIREKI_KBN = FKDef.genmRirekiKbn.No
        End Try
    End Sub
End Class
