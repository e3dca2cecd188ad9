Imports NUnit.Framework

<TestFixture>
Public Class FoundationTests
    <Test>
    Public Sub Com01_ReadsInsertsUpdatesAndRollsBack()
        ' A separate Com01 is opened from the .udl file next to the executable. The insert runs
        ' before BeginTrans and the update inside it. After RollBack the name must be back to 総務:
        ' the rollback undoes the update and keeps the earlier insert.
        Dim db As New Com01
        Assert.That(db.SetConnectionString("", IO.Path.Combine(gstrExeDirNm, "FkHanbai.udl")), [Is].EqualTo(Com01Err.Ok))
        Assert.That(db.Open(), [Is].EqualTo(Com01Err.Ok), db.ErrorMessage)
        Assert.That(db.RunSql("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM) VALUES ('0001', 'T1', N'総務')"), [Is].EqualTo(Com01Err.Ok), db.ErrorMessage)
        Assert.That(db.BeginTrans(), [Is].EqualTo(Com01Err.Ok))
        Assert.That(db.RunSql("UPDATE M28_BUKA SET BUKA_NM = N'営業' WHERE KAISYA_CD = '0001' AND BUKA_CD = 'T1'"), [Is].EqualTo(Com01Err.Ok))
        db.RollBack()
        Dim ds As New DataSet
        Assert.That(db.ExecuteAdapter("SELECT BUKA_NM FROM M28_BUKA WHERE KAISYA_CD = '0001' AND BUKA_CD = 'T1'", ds), [Is].EqualTo(Com01Err.Ok))
        Assert.That(ds.Tables(0).Rows(0)("BUKA_NM"), [Is].EqualTo("総務"))
    End Sub

    <Test>
    Public Sub Com01_BadStatementReachesErrorMessage()
        Dim ds As New DataSet
        ' A failing statement is expected to return a value below Com01Err.Ok without throwing,
        ' and the table name must reach ErrorMessage.
        Assert.That(gcnnMain.ExecuteAdapter("SELECT * FROM NO_SUCH_TABLE", ds), [Is].LessThan(Com01Err.Ok))
        Assert.That(gcnnMain.ErrorMessage, Does.Contain("NO_SUCH_TABLE"))
    End Sub

    <Test>
    Public Sub StandIn_RewritesTheTSqlTheCodeUses()
        Dim ds As New DataSet
        ' ISNULL(NULL, 'a') + 'b' gives ab, CONVERT style 112 gives today as yyyyMMdd, and LEN
        ' counts the three characters of あいう rather than bytes. The query needs a C12_PROGRAM row
        ' with PG_ID LU43 for Rows(0) to exist.
        Dim sql As String = "SELECT TOP 1 ISNULL(NULL, 'a') + 'b' AS S, CONVERT(VARCHAR(8), GETDATE(), 112) AS D, LEN(N'あいう') AS L " &
                            "FROM [C12_PROGRAM] WITH (NOLOCK) WHERE PG_ID = 'LU43'"
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage)
        With ds.Tables(0).Rows(0)
            Assert.That(.Item("S"), [Is].EqualTo("ab"))
            Assert.That(.Item("D"), [Is].EqualTo(Now.ToString("yyyyMMdd")))
            Assert.That(CInt(.Item("L")), [Is].EqualTo(3))
        End With
    End Sub

    <Test>
    Public Sub FK01_Initialize_RefusesAnUnknownCompany()
        Dim msg As String = ""
        ' Company 9998 must be refused with a nonzero result and a message naming it. The login
        ' afterwards returns the session to an ordinary login for the tests that follow.
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "9998", "0001"}), [Is].Not.EqualTo(0))
        Assert.That(msg, Does.Contain("9998"))
        TestServer.Login()
    End Sub

    <Test>
    Public Sub Com07_RoundsValuesBelowATenThousandth()
        ' 0.00004 rounded up at four places is 0.0001, and MarumeEx of 0.0000123 with 2 is
        ' expected to give 0.000012. Both compare within 1e-9 because the results are doubles.
        Assert.That(Com07.COM07_RoundDecimal(0.00004, 4, Com07.Com07_RoundKbn.Up), [Is].EqualTo(0.0001).Within(0.000000001))
        Assert.That(Com07.COM07_MarumeEx(0.0000123, 2, True), [Is].EqualTo(0.000012).Within(0.000000001))
    End Sub

    <Test>
    Public Sub Com06_ToCurrencyPutsNoCommasInTheFraction()
        Assert.That(Com06.ToCurrency("1234.5678"), [Is].EqualTo("1,234.5678"))
    End Sub

    <Test>
    Public Sub Com09_EnterOnAnOptionButtonGoesToTheBoxInItsPanel()
        ' The checked option button and the text box share one panel, with tab order 0 then 1.
        ' DoEvents lets the focus change settle before Focused is read.
        Using frm As New Form, pnl As New Panel, rad As New RadioButton With {.Checked = True, .TabIndex = 0}, txt As New TextBox With {.TabIndex = 1}
            pnl.Controls.AddRange({rad, txt})
            frm.Controls.Add(pnl)
            frm.Show()
            rad.Focus()
            Com09.SetFocusToNextControl(frm, rad, True, True, True)
            Application.DoEvents()
            Assert.That(txt.Focused, [Is].True)
        End Using
    End Sub
End Class
