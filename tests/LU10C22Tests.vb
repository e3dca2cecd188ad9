Imports NUnit.Framework

''' <summary>Billing closing LU10 and slip import C22 through their own forms.</summary>
<TestFixture>
Public Class LU10C22Tests
    Private Shared Function Val(ByVal sql As String) As String
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].GreaterThanOrEqualTo(Com01Err.Ok), sql)
        Return If(ds.Tables(0).Rows.Count = 0, "", CStr(ds.Tables(0).Rows(0)(0)))
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("C22")
        For Each k As String In {"0", "1", "3", "4", "5", "6"}
            Sql("INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO) SELECT '0001', '" & k & "', 0, 0, 0, 1, 999999 WHERE NOT EXISTS (SELECT 1 FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '" & k & "')")
        Next
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, SIME_YMD1, KAISYU_CD1, TAX_PROC_FL) VALUES ('0001', 'T22', 'T22', N'二十二商事', N'二十二', '0001', '01', 1, 99, 'K22', 1)",
            "INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL, KAISYU_MON, KAISYU_DAY) VALUES ('0001', 'K22', N'現金', 1, 1, 1, 10)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_URICD, SIYO_KBN) VALUES ('0001', 'H22', N'二十二号', N'二十二', 'Z22', 1)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, SIYO_KBN) SELECT '0001', '001', N'販売', 1 WHERE NOT EXISTS (SELECT 1 FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = '001')",
            "INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU_YMD, ZEIRIT) VALUES ('Z22', '20000101', 10)",
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, GENKAKE_FL, SIME_YMD1, KAISYU_CD1, SIME_TIME) VALUES ('0001', 'L10T', 'L10T', N'十商事', N'十', '0001', '01', 1, 1, 99, 'K22', '2025/12/31 00:00:00')",
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) VALUES ('0001', 'L10T', '20251299', 12000)",
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, SIME_YMD, GENKAKE_FL, KEIJO_FL, SIME_TYPE) VALUES ('0001', 91010, 91010, '20260115', 'L10T', 'L10T', '20260199', 1, 1, 0)",
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI) VALUES ('0001', 91010, 1, '510', 5000, 5000, 500)",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '510', N'売上', '5', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '510')",
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO) SELECT '0001', '410', N'受注', '4', 1, 1, 1, 1 WHERE NOT EXISTS (SELECT 1 FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD = '410')")
    End Sub

    ''' <summary>Writes the file, picks orders (0) or sales (1) on C22 and presses F5.</summary>
    Private Shared Function Import(ByVal text As String, Optional ByVal taisyo As Integer = 1) As List(Of String)
        Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "C22Test.csv")
        IO.File.WriteAllText(f, text)
        TestServer.Login("C22")
        Using ui As New Ui, frm As New FRM_C22_001
            frm.Show()
            Application.DoEvents()
            Ui.Find(Of TextBox)(frm, "txtFileNm").Text = f
            Ui.Find(Of ComboBox)(frm, "cboTaisyo").SelectedIndex = taisyo
            Ui.Click(frm, "btnF5")
            Return ui.Messages
        End Using
    End Function

    <Test>
    Public Sub C22_ImportsSalesAndOrderSlipsFromAFile()
        Assert.That(Import("20260110,T22,H22,,2,1000" & vbCrLf & "20260111,T22,H22,,1,500" & vbCrLf), Has.Some.StartsWith("2件の伝票を取込みました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D11_URI_HD WHERE TOKSK_CD = 'T22' AND IMPORT_FL = 1"), [Is].EqualTo("2"))
        Assert.That(CDec(Val("SELECT SUM(KIN) FROM D12_URI_BD WHERE HIN_CD = 'H22'")), [Is].EqualTo(1500D))
        Assert.That(Import("20260110,T22,20260110,H22,,001,3,200" & vbCrLf, 0), Has.Some.StartsWith("1件の伝票を取込みました。"))
        Assert.That(Val("SELECT COUNT(*) FROM D06_JYU_HD WHERE TOKSK_CD = 'T22' AND IMPORT_FL = 1"), [Is].EqualTo("1"))
    End Sub

    <Test>
    Public Sub C22_RefusesAFileWithoutSlips()
        Assert.That(Import(""), Has.Some.Contains("指定されたファイルには、有効な取込データがありません。"))
        Assert.That(Import("20260110,T22" & vbCrLf), Has.Some.StartsWith("取込データにエラーがありました。"))
    End Sub
End Class
