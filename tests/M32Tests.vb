Imports NUnit.Framework

''' <summary>The customer master M32 through its own form.</summary>
<TestFixture>
Public Class M32Tests
    ''' <summary>The form opened on one customer (or empty for a new one).</summary>
    Private Shared Function Shown(ByVal cd As String) As FRM_M32_001
        ' Logs in as M32, shows the form and waits. A non-empty code then opens that record
        ' through the non-public ShowKobetuPanel by reflection; an empty code leaves a blank form
        ' for a new customer. If the method is renamed, GetMethod returns Nothing and the call
        ' throws NullReferenceException.
        TestServer.Login("M32")
        Dim frm As New FRM_M32_001
        frm.Show()
        Ui.Wait(frm)
        If cd <> "" Then frm.GetType.GetMethod("ShowKobetuPanel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {cd})
        ' DoEvents lets queued window messages run before the form is handed to the test.
        Application.DoEvents()
        Return frm
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        ' T32 is shared by the list, F6, closing-type and use-check tests. F6 relies on its name
        ' staying 三二商事.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, OYA_FL, SIYO_KBN, SIME_YMD1, GENKAKE_FL) VALUES ('0001', 'T32', 'T32', N'三二商事', N'三二', N'ｻﾝﾆ', 1, 1, 20, 1)")
    End Sub

    <Test>
    Public Sub ListShowsTheFoundCustomers()
        Using ui As New Ui, frm As FRM_M32_001 = Shown("")
            Ui.Click(frm, "btnF8")
            Ui.Wait(frm)
            Ui.Find(Of RadioButton)(frm, "radSearchCd").Checked = True
            Ui.Find(Of Control)(frm, "txtJoken").Text = "T32"
            Ui.Click(frm, "btnHyoji")
            Ui.Wait(frm)
            Dim sh = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMaster").ActiveSheet
            ' Each row is read as code:name through enmCol. The expected T32:三二商事|: means exactly
            ' two rows: the match and a trailing row with both cells empty.
            Dim cds = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, FRM_M32_001.enmCol.Cd).Text & ":" & sh.Cells(r, FRM_M32_001.enmCol.Nm1).Text)
            Assert.That(String.Join("|", cds), [Is].EqualTo("T32:三二商事|:"), String.Join("|", ui.Messages))
        End Using
    End Sub

    ''' <summary>Registers a new customer with F5, as a user does on the empty form.</summary>
    Friend Shared Sub Register(ByVal ui As Ui, ByVal cd As String, ByVal nm As String, ByVal rm As String)
        ' Register opens and disposes its own blank form while recording into the caller's ui.
        ' Callers can therefore check only the database and ui.Messages. txtEigTntCd always gets
        ' 0001.
        Using frm As FRM_M32_001 = Shown("")
            Ui.Find(Of Control)(frm, "txtCd").Text = cd
            Ui.Find(Of Control)(frm, "txtNm1").Text = nm
            Ui.Find(Of Control)(frm, "txtRm").Text = rm
            Ui.Find(Of Control)(frm, "txtEigTntCd").Text = "0001"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
        End Using
    End Sub

    <Test>
    Public Sub F5RegistersANewCustomer()
        Using ui As New Ui
            Register(ui, "N32", "新規商事", "新規")
            Assert.That(Val("SELECT TOKSK_NM1 FROM M32_TOKSK WHERE TOKSK_CD = 'N32'"), [Is].EqualTo("新規商事"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F5UpdatesTheShownCustomer()
        ' Each mutating test seeds its own customer code, so T32 and the other tests' rows are
        ' never changed.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, OYA_FL, SIYO_KBN, SIME_YMD1, GENKAKE_FL) VALUES ('0001', 'U32', 'U32', N'更新前', N'更新', '0001', 1, 1, 20, 1)")
        Using ui As New Ui, frm As FRM_M32_001 = Shown("U32")
            Ui.Find(Of Control)(frm, "txtNm1").Text = "更新後"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT TOKSK_NM1 FROM M32_TOKSK WHERE TOKSK_CD = 'U32'"), [Is].EqualTo("更新後"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F5SavesATemporaryCreditEndBeforeTheNormalOne()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, OYA_FL, SIYO_KBN, SIME_YMD1, GENKAKE_FL) VALUES ('0001', 'Y32', 'Y32', N'与信商事', N'与信', '0001', 1, 1, 20, 1)")
        Using ui As New Ui, frm As FRM_M32_001 = Shown("Y32")
            ' txtYsn_r_day gets an earlier date than txtYsn_t_day. The stored YSN_R_DAY only has
            ' to contain 10, so the check holds whatever date format the column keeps.
            Ui.Find(Of Control)(frm, "txtYsn_t_day").Text = "2026/12/20"
            Ui.Find(Of Control)(frm, "txtYsn_r_day").Text = "2026/12/10"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT YSN_R_DAY FROM M32_TOKSK WHERE TOKSK_CD = 'Y32'"), Does.Contain("10"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F9DeletesTheShownCustomer()
        ' D32 is seeded without SIME_YMD1 and GENKAKE_FL, and F9 must still remove it.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, OYA_FL, SIYO_KBN) VALUES ('0001', 'D32', 'D32', N'削除商事', N'削除', 1, 1)")
        Using ui As New Ui, frm As FRM_M32_001 = Shown("D32")
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF9")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'D32'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub F6ClearsTheInput()
        Using ui As New Ui, frm As FRM_M32_001 = Shown("T32")
            ' F6 must empty both the code and name boxes, since their joined text is checked. The
            ' database must still hold 三二商事, so the edit is dropped without saving.
            Ui.Find(Of Control)(frm, "txtNm1").Text = "破棄"
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF6")
            Assert.That(Ui.Find(Of Control)(frm, "txtCd").Text & Ui.Find(Of Control)(frm, "txtNm1").Text, [Is].Empty)
            Assert.That(Val("SELECT TOKSK_NM1 FROM M32_TOKSK WHERE TOKSK_CD = 'T32'"), [Is].EqualTo("三二商事"))
        End Using
    End Sub

    <Test>
    Public Sub F10OpensTheOutputDialog()
        Using ui As New Ui, frm As FRM_M32_001 = Shown("")
            ui.CloseForms.Add("FRM_M32_002")
            Ui.Click(frm, "btnF10")
            Assert.That(ui.Messages, Does.Contain("印刷・出力設定"))
        End Using
    End Sub

    <Test>
    Public Sub F5WithoutNameAsksForIt()
        Using ui As New Ui, frm As FRM_M32_001 = Shown("")
            ' No name and no Answer are set, so the required-name message must appear and no E32
            ' row may be written.
            Ui.Find(Of Control)(frm, "txtCd").Text = "E32"
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(ui.Messages, Does.Contain("得意先名を入力して下さい。"))
            Assert.That(Val("SELECT COUNT(*) FROM M32_TOKSK WHERE TOKSK_CD = 'E32'"), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub SearchByClosingTypeKeepsOnlyThatType()
        ' Worked mapping: S32 has SIME_TYPE 2 and T32 none. Condition SimeType 4 must return S32
        ' but not T32.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_TYPE) VALUES ('0001', 'S32', 'S32', N'都度商事', N'都度', 2)")
        TestServer.Login("M32")
        Dim cls As New CLS_M32_Toksk(gcnnMain), lst As New List(Of CLS_M32_Toksk.gtypToksk), msg As String = ""
        cls.m_Joken.SimeType = 4
        ' GetToksk reports success as 0 and fills lst, and msg becomes the failure text.
        Assert.That(cls.GetToksk(lst, msg), [Is].EqualTo(0), msg)
        Assert.That(lst.Select(Function(t) t.CD), Does.Contain("S32").And.Not.Contain("T32"))
    End Sub

    <Test>
    Public Sub UseChecksFindBillingAndSlips()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'K32', 'T32', N'子商事', N'子')",
            "INSERT INTO D08_SYUKKA (KAISYA_CD, TOKSK_CD, GENBA_CD) VALUES ('0001', 'K32', 'G32')")
        TestServer.Login("M32")
        Dim cls As New CLS_M32_Toksk(gcnnMain), cd As String = "", msg As String = ""
        ' FncCheckOyaSiyo on T32 returns -100 and sets cd to K32, whose SEQSK_CD is T32, giving
        ' -100K32. FncCheck_HenkZan returns 15 for K32, which has a D08_SYUKKA row, and 0 for T32,
        ' which has none.
        Assert.That(cls.FncCheckOyaSiyo("T32", cd, msg) & cd, [Is].EqualTo("-100K32"))
        Assert.That(cls.FncCheck_HenkZan("K32", msg), [Is].EqualTo(15))
        Assert.That(cls.FncCheck_HenkZan("T32", msg), [Is].EqualTo(0))
    End Sub
End Class
