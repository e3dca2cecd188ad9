Imports NUnit.Framework

''' <summary>The sales slip class CLS_D11_Uri that sales entry D11 writes through (D11 itself is not built yet).</summary>
<TestFixture>
Public Class D11ClassTests
    ''' <summary>
    ''' One instance is built in Data after the login and reused by every test here, so all inserts,
    ''' updates and reads of the fixture go through the same object.
    ''' </summary>
    Private m_Uri As CLS_D11_Uri

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D11")
        ' Resets the numbering row for slip class 5 of company 0001 so DATA_NO and DEN_NO count on
        ' from 9000 within 0 to 999999999; the DELETE first lets the INSERT succeed when the
        ' fixture runs again.
        Sql("DELETE FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'",
            "INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) VALUES ('0001', '5', 0, 9000, 9000, 0, 999999999)")
        ' Built only after Login, on the shared gcnnMain connection.
        m_Uri = New CLS_D11_Uri(gcnnMain)
    End Sub

    ''' <summary>These slips have no line 1, which F16's list needs, and would be the first sales slips that D11's F8 shows; later fixtures of the run list and open the company's sales slips.</summary>
    <OneTimeTearDown>
    Public Sub RemoveSlips()
        ' Lines go first because their subquery finds the slips through D11_URI_HD; deleting the
        ' headers first would leave the subquery empty and the T09D lines in place.
        Sql("DELETE FROM D12_URI_BD WHERE DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE TOKSK_CD = 'T09D')",
            "DELETE FROM D11_URI_HD WHERE TOKSK_CD = 'T09D'")
    End Sub

    ''' <summary>
    ''' Returns the first cell of the first row as a decimal written with "0.##", so 201.00 reads
    ''' "201" and a zero count reads "0"; with no rows it gives "", and the first cell must be
    ''' numeric for CDec.
    ''' </summary>
    Private Shared Function Val(ByVal sql As String) As String
        Dim ds As New DataSet
        ' The SQL text is the failure message, so a failing query names itself.
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].EqualTo(Com01Err.Ok), sql)
        Return If(ds.Tables(0).Rows.Count = 0, "", CDec(ds.Tables(0).Rows(0)(0)).ToString("0.##"))
    End Function

    ''' <summary>A slip of two 10% lines with their line tax, its slip tax set as F5 sets it.</summary>
    Private Shared Function Slip(ByVal tax As FKDef.genmTaxProcFl, ParamArray ByVal kin() As Decimal) As CLS_D11_Uri.gtypUriHd
        Dim hd As New CLS_D11_Uri.gtypUriHd
        hd.Initialize()
        ' Every slip gets today's date and customer T09D, the key RemoveSlips deletes by.
        hd.DEN_YMD = Now.ToString("yyyyMMdd") : hd.TOKSK_CD = "T09D" : hd.SEQSK_CD = "T09D" : hd.TAX_PROC_FL = tax
        For Each k As Decimal In kin
            Dim bd As New CLS_D11_Uri.gtypUriBd
            bd.Initialize()
            ' HIN_CD is "H" plus the number of lines already added, so the amounts in kin become
            ' H0, H1 in order; each line is one unit at price k, taxable at rate 10 and marked as
            ' an addition.
            bd.DENKU_CD = "510" : bd.HIN_CD = "H" & hd.Bd.Count : bd.SUR = 1 : bd.TANKA = k : bd.KIN = k : bd.KAZEI_CD = "1" : bd.ZEIRIT = 10 : bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            ' Fills the line's ZEIOFF and ZEI from amount k, the slip's tax mode, the Kirisute
            ' fraction mode and rate 10; Slip itself adds no slip tax line.
            FK22_AutoCalc_LineZei(k, tax, FKDef.genmTaxHsuFl.Kirisute, 10, bd.ZEIOFF, bd.ZEI, "")
            hd.Bd.Add(bd)
        Next
        Return hd
    End Function

    Private Function Register(ByRef hd As CLS_D11_Uri.gtypUriHd) As Integer
        Dim msg As String = "", wrn As String = ""
        Assert.That(m_Uri.SetBdList_DenpyoZei(hd.TAX_PROC_FL, FKDef.genmTaxHsuFl.Kirisute, hd.GENKAKE_FL, False, Nothing, hd, Nothing, msg), [Is].EqualTo(0), msg)
        ' Register returns hd.DATA_NO straight after this call, so the DATA_NO that the tests use
        ' is the one this insert leaves in hd.
        Assert.That(m_Uri.InsertOneDenpyo(hd, Now.ToString("yyyy/MM/dd HH:mm:ss"), True, msg, wrn, True, True, 0, True), [Is].EqualTo(0), msg)
        Return hd.DATA_NO
    End Function

    Private Function Read(ByVal dataNo As Integer) As CLS_D11_Uri.gtypUriHd
        Dim hd As New CLS_D11_Uri.gtypUriHd, msg As String = ""
        ' 0 means found; D11_DeleteRemovesTheSlip expects 15 once the slip is gone.
        Assert.That(m_Uri.GetOneDenpyo(dataNo, hd, msg), [Is].EqualTo(0), msg)
        Return hd
    End Function

    Private Function Update(ByVal hd As CLS_D11_Uri.gtypUriHd) As Integer
        ' The stored slip is read before the tax is worked out again and is passed as the previous
        ' state.
        Dim msg As String = "", old As CLS_D11_Uri.gtypUriHd = Read(hd.DATA_NO)
        m_Uri.SetBdList_DenpyoZei(hd.TAX_PROC_FL, FKDef.genmTaxHsuFl.Kirisute, hd.GENKAKE_FL, False, Nothing, hd, old, msg)
        ' The code is returned unchecked so D11_EditOfAStaleSlipIsRefused can see the -150
        ' refusal; 0 means the write went through.
        Return m_Uri.UpdateOneDenpyo(hd, Now.ToString("yyyy/MM/dd HH:mm:ss"), True, hd.KEIJO_FL, hd.SIME_YMD, msg, True, True, True)
    End Function

    <Test>
    Public Sub D11_NewSlipWritesHeadLinesAndSlipTax()
        ' Two lines of 1005 at 10%: the slip's tax is 10% of 2010 = 201.
        Dim no As Integer = Register(Slip(FKDef.genmTaxProcFl.DenSoto, 1005, 1005))
        Assert.That(Val("SELECT DEN_NO FROM D11_URI_HD WHERE DATA_NO = " & no), [Is].Not.EqualTo("0"))
        ' Three rows: H0, H1 and the slip tax line at LINE_NO 256.
        Assert.That(Val("SELECT COUNT(*) FROM D12_URI_BD WHERE DATA_NO = " & no), [Is].EqualTo("3"))
        Assert.That(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & no & " AND LINE_NO = 256"), [Is].EqualTo("201"))
        ' 10% of each 1005 is 100.5; the slip's 201 is expected as 101 on H0, leaving 100 for H1.
        Assert.That(Val("SELECT ZEI FROM D12_URI_BD WHERE DATA_NO = " & no & " AND HIN_CD = 'H0'"), [Is].EqualTo("101"), "the slip's rounding difference goes to its first line")
    End Sub

    <Test>
    Public Sub D11_EditRewritesLinesAndSlipTax()
        Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 1005, 1005)))
        Dim bd As CLS_D11_Uri.gtypUriBd = hd.Bd(1)
        bd.KIN = 2000 : bd.ZEI = 200 : bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd : hd.Bd(1) = bd
        ' Drops the stored tax line, LINE_NO 256 and up, so the update builds it again from the
        ' new amounts.
        hd.Bd.RemoveAll(Function(b) b.LINE_NO >= 256)
        Assert.That(Update(hd), [Is].EqualTo(0))
        Assert.That(Val("SELECT KIN FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO & " AND HIN_CD = 'H1'"), [Is].EqualTo("2000"))
        ' 1005 + 2000 = 3005, 10% of which is 300.5; the rebuilt tax line holds 300.
        Assert.That(Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO & " AND LINE_NO = 256"), [Is].EqualTo("300"))
        ' One update after the insert leaves the counter at 1.
        Assert.That(Val("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO = " & hd.DATA_NO), [Is].EqualTo("1"))
    End Sub

    <Test>
    Public Sub D11_EditOfAStaleSlipIsRefused()
        Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 500)))
        ' Cloned before any update, so it still holds what Read returned.
        Dim stale As CLS_D11_Uri.gtypUriHd = hd.Clone
        Assert.That(Update(hd), [Is].EqualTo(0))
        ' The first update moved the stored slip on (its CNTER rises, as
        ' D11_EditRewritesLinesAndSlipTax shows), so writing the older clone is refused with -150.
        Assert.That(Update(stale), [Is].EqualTo(-150))
    End Sub

    <Test>
    Public Sub D11_DeleteRemovesTheSlip()
        Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 700)))
        Dim msg As String = ""
        Assert.That(m_Uri.DeleteOneDenpyo(hd, Now.ToString("yyyy/MM/dd HH:mm:ss"), True, msg, True, True), [Is].EqualTo(0), msg)
        ' Both counts are joined, so "00" means neither header nor lines are left.
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE DATA_NO = " & hd.DATA_NO) & Val("SELECT COUNT(*) FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO), [Is].EqualTo("00"))
        ' GetDenpyoLst also returns 15 when nothing matches.
        Assert.That(m_Uri.GetOneDenpyo(hd.DATA_NO, hd, msg), [Is].EqualTo(15), msg)
    End Sub

    <Test>
    Public Sub D11_CopySlipGetsNewNumbersAndTheSameLines()
        Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 300, 400)))
        Dim copy As CLS_D11_Uri.gtypUriHd = hd.Clone
        ' The copy drops its tax line before Register works it out again, as on an edit.
        copy.Bd.RemoveAll(Function(b) b.LINE_NO >= 256)
        Dim no As Integer = Register(copy)
        Assert.That(no, [Is].Not.EqualTo(hd.DATA_NO))
        Assert.That(Read(no).DEN_NO, [Is].Not.EqualTo(hd.DEN_NO))
        ' The sums include the tax line, so they match only if the copy's rebuilt tax line equals
        ' the original's.
        Assert.That(Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE DATA_NO = " & no), [Is].EqualTo(Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO)))
    End Sub

    <Test>
    Public Sub D11_CostOnlyChangeKeepsTheAmounts()
        Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 800)))
        Dim bd As CLS_D11_Uri.gtypUriBd = hd.Bd(0)
        bd.GENTANKA = 450 : bd.GENKA = 450 : bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd : hd.Bd(0) = bd : hd.IsGenkaOnlyEdit = True
        Assert.That(Update(hd), [Is].EqualTo(0))
        ' "450/880": the new cost, then 800 on H0 plus 80 on the tax line, left as it was by the
        ' cost-only edit.
        Assert.That(Val("SELECT GENKA FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO & " AND HIN_CD = 'H0'") & "/" & Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE DATA_NO = " & hd.DATA_NO), [Is].EqualTo("450/880"))
    End Sub

    <Test>
    Public Sub D11_MemoIsKeptWithTheSlip()
        Dim hd As CLS_D11_Uri.gtypUriHd = Slip(FKDef.genmTaxProcFl.DenSoto, 100)
        ' A two-line memo joined by CRLF; the read-back must keep the break and the Japanese text
        ' unchanged.
        hd.MEMO = "搬入は午前中" & vbCrLf & "二行目"
        Assert.That(Read(Register(hd)).MEMO, [Is].EqualTo("搬入は午前中" & vbCrLf & "二行目"))
    End Sub

    <Test>
    Public Sub TaxPerBillingAddsNoTaxLineAndKeepsLineTax()
        Dim no As Integer = Register(Slip(FKDef.genmTaxProcFl.SeiqSoto, 1005, 1005))
        ' Only the two item lines: no tax line is added in SeiqSoto mode.
        Assert.That(Val("SELECT COUNT(*) FROM D12_URI_BD WHERE DATA_NO = " & no), [Is].EqualTo("2"))
        ' The line tax Slip computed is zero in total once stored.
        Assert.That(Val("SELECT SUM(ZEI) FROM D12_URI_BD WHERE DATA_NO = " & no), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub LumpTaxSlipGoesOnlyThroughItsOwnInsert()
        Dim hd As CLS_D11_Uri.gtypUriHd = Slip(FKDef.genmTaxProcFl.SeiqSoto, 150)
        Dim msg As String = "", wrn As String = ""
        ' DEN_NO preset to the top of the range set in Data.
        hd.DEN_NO = 999999999
        ' The general insert refuses this slip with a negative code and a message naming
        ' InsertOneDenpyo_IkkatuZei.
        Assert.That(m_Uri.InsertOneDenpyo(hd, Now.ToString("yyyy/MM/dd HH:mm:ss"), True, msg, wrn), [Is].LessThan(0))
        Assert.That(msg, Does.Contain("InsertOneDenpyo_IkkatuZei"))
        ' The dedicated insert accepts the same slip and keeps the preset DEN_NO.
        Assert.That(m_Uri.InsertOneDenpyo_IkkatuZei(hd, Now.ToString("yyyy/MM/dd HH:mm:ss"), True, msg, wrn), [Is].EqualTo(0), msg)
        Assert.That(Read(hd.DATA_NO).DEN_NO, [Is].EqualTo(999999999))
    End Sub

    <Test>
    Public Sub WithHistoryOnEveryWriteIsLogged()
        ' A global switch that sends the writes below also to the DR11/DR12 log tables.
        gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes
        Try
            Dim hd As CLS_D11_Uri.gtypUriHd = Read(Register(Slip(FKDef.genmTaxProcFl.DenSoto, 600)))
            hd.Bd.RemoveAll(Function(b) b.LINE_NO >= 256)
            Assert.That(Update(hd), [Is].EqualTo(0))
            Assert.That(Val("SELECT COUNT(*) FROM DR11_URI_HD_LOG WHERE DATA_NO = " & hd.DATA_NO) & "/" & Val("SELECT COUNT(*) FROM DR12_URI_BD_LOG WHERE DATA_NO = " & hd.DATA_NO), [Is].EqualTo("3/6"))
        Finally
            ' Restored in Finally so a failed assertion does not leave logging on for later tests.
            gunyRIREKI_KBN = FKDef.genmRirekiKbn.No
        End Try
    End Sub

    <Test>
    Public Sub PerSlipClosingWritesTheCollectionPlan()
        Assert.That(gcnnMain.RunSql("INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY, KIJUN_KIN, HAIBUN_HOU_FL, HAIBUN_RITU) VALUES ('0001', 'K9', 1, 1, 1, 31, 0, 0, 0)"), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        Dim hd As CLS_D11_Uri.gtypUriHd = Slip(FKDef.genmTaxProcFl.DenSoto, 1000)
        Dim msg As String = ""
        hd.SIME_TYPE = FKDef.genmSimeType.Tudo : hd.SIME_YMD = hd.DEN_YMD
        ' Tax is set before SetHd_KaisyuKin; the 1100 expected below is the 1000 line plus its 100
        ' of tax.
        m_Uri.SetBdList_DenpyoZei(hd.TAX_PROC_FL, FKDef.genmTaxHsuFl.Kirisute, hd.GENKAKE_FL, False, Nothing, hd, Nothing, msg)
        Assert.That(m_Uri.SetHd_KaisyuKin("K9", hd, msg), [Is].EqualTo(0), msg)
        Dim no As Integer = Register(hd)
        Assert.That(Val("SELECT SUM(KAISYU_KIN) FROM R13_KAISYU_YOTEI WHERE DATA_NO = " & no), [Is].EqualTo("1100"))
    End Sub

    <Test>
    Public Sub IdleDaysAreLeftOutOfTheUsedGuarantee()
        ' One idle period, 5 to 7 January, inside the range of 1 to 10 January.
        Dim idle As New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan) From {New CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan With {.IDLE_KIKAN_FROM = "20260105", .IDLE_KIKAN_TO = "20260107"}}
        Dim n, nobe, zan As Decimal, msg As String = ""
        Assert.That(FK23Uri.FK23_CalcIdleNissu("20260101", "20260110", idle, FKDef.genmHinSyuBnr.Rent_Higime, n, nobe, msg), [Is].EqualTo(0))
        ' 5, 6 and 7 January: both ends count, giving 3.
        Assert.That(n, [Is].EqualTo(3))
        FK23Uri.FK23_CalcHosyoZanNissu("20260101", "20260110", FKDef.genmIdleValidKbn.Valid, idle, 10, zan, msg)
        ' 1 to 10 January is 10 days; less 3 idle days that leaves 7 used, and 10 days of
        ' guarantee less 7 leaves 3.
        Assert.That(zan, [Is].EqualTo(3), "10 days less 7 used")
    End Sub

    <Test>
    Public Sub SearchWithoutMatchReturns15()
        Dim lst As New List(Of CLS_D11_Uri.gtypUriHd), msg As String = ""
        ' Clears the shared search conditions so nothing from an earlier search carries over.
        m_Uri.m_Joken.Initialize()
        ' A one-number range that no slip written by these tests reaches.
        m_Uri.m_Joken.DenNo_Fr = "888888888" : m_Uri.m_Joken.DenNo_To = "888888888"
        Assert.That(m_Uri.GetDenpyoLst(lst, msg, True), [Is].EqualTo(15))
    End Sub
End Class
