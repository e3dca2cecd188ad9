Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The maintenance/sales entry D57 through its own form.</summary>
<TestFixture>
Public Class D57D53Tests
    Private Shared Function Shown() As FRM_D57_001
        ' Same steps as the D53 fixture's helper, but logged in as D57.
        TestServer.Login("D57")
        Dim frm As New FRM_D57_001
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Types the number into the key box and presses Enter in it.</summary>
    Private Shared Sub Enter(ByVal frm As Form, ByVal box As String, ByVal no As String)
        Dim txt As Control = Ui.Find(Of Control)(frm, box)
        txt.Text = no
        frm.GetType.GetMethod(box & "_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    Private Shared Function Sheet(ByVal frm As Form) As SheetView
        Return Ui.Find(Of FpSpread)(frm, "spd1").Sheets(0)
    End Function

    ''' <summary>New slip on inspection 5701: the loss row is marked done and billed, the repair rows billed; F5 writes it. Returns its number.</summary>
    Private Shared Function NewSlip(ByVal ui As Ui) As String
        ' Opens and disposes its own form, so the caller opens a second form later if it needs
        ' one. Inspection 5701 is entered in the mode the form opens in, and four rows are
        ' expected from the one seeded line and its two seibi rows. Row 1, the loss row, gets both
        ' of its first two cells ticked; row 2 gets only its second cell ticked.
        Using frm As FRM_D57_001 = Shown()
            Enter(frm, "txtKensyuNo", "5701")
            Dim sh As SheetView = Sheet(frm)
            Assert.That(sh.RowCount, [Is].EqualTo(4))
            Assert.That(sh.Cells(1, 2).Text, [Is].EqualTo("滅失"))
            sh.Cells(1, 0).Value = True : sh.Cells(1, 1).Value = True
            sh.Cells(2, 1).Value = True
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].Empty)
        End Using
        ' Once the form has closed, the highest SEIBIURI_NO for company 0001 is returned as the
        ' number of the slip just written.
        Return Val("SELECT MAX(SEIBIURI_NO) FROM D57_SEIBIURI_HD WHERE KAISYA_CD = '0001'")
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("D57")
        ' Inspection 5701 is seeded with a loss of 2 at 500 and two seibi rows: 3 at 100 and 1 at
        ' 800. Each test calls NewSlip and works on its own new slip built from it.
        Sql("INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, TOKSK_NM1, GENBA_CD, KENSYU_YMD, LEASE_END_YMD, HENK_YMD) VALUES ('0001', 5701, 5701, 'T57', N'五七建設', 'G57', '20261201', '20261130', '20261201')",
            "INSERT INTO D54_KENSYU_BD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, SUR, MESSON_HIN_CD, MESSON_HIN_NM, MESSON_SUR, MESSON_TANKA) VALUES ('0001', 5701, 1, 'H57', N'足場', 10, 'H57M', N'足場滅失', 2, 500)",
            "INSERT INTO D54_KENSYU_BD_SEIBI (KAISYA_CD, KENSYU_DATA_NO, KENSYU_MEI_SEQ, KENSYU_LINE_NO, HIN_CD, HIN_NM, SUR, TANKA) VALUES ('0001', 5701, 1, 1, 'S57A', N'清掃', 3, 100), ('0001', 5701, 1, 2, 'S57B', N'塗装', 1, 800)")
    End Sub

    <Test>
    Public Sub D57_NewSlipF5WritesHeaderAndBody()
        Using ui As New Ui
            Dim no As String = NewSlip(ui)
            ' The loss quantity 2 is the seeded MESSON_SUR. The seibi sum of 4 is the seeded 3
            ' plus 1. The inspection line must point back at the new slip's data number.
            Dim dataNo As String = Val("SELECT SEIBIURI_DATA_NO FROM D57_SEIBIURI_HD WHERE KAISYA_CD = '0001' AND SEIBIURI_NO = " & no)
            Assert.That(CDec(Val("SELECT MESSON_SUR FROM D58_SEIBIURI_BD WHERE SEIBIURI_DATA_NO = " & dataNo)), [Is].EqualTo(2D))
            Assert.That(CDec(Val("SELECT SUM(SUR) FROM D58_SEIBIURI_BD_SEIBI WHERE SEIBIURI_DATA_NO = " & dataNo)), [Is].EqualTo(4D))
            Assert.That(Val("SELECT MESSON_SEIBIURI_DATA_NO FROM D54_KENSYU_BD WHERE KENSYU_DATA_NO = 5701"), [Is].EqualTo(dataNo))
        End Using
    End Sub

    <Test>
    Public Sub D57_ReopenAndUpdate()
        Using ui As New Ui
            Dim no As String = NewSlip(ui)
            Using frm As FRM_D57_001 = Shown()
                ' The new slip is reopened in F8 mode by its number. Column 4 shows the loss item
                ' name, and the text typed in column 9 is expected in MESSON_BIKOU. A CNTER of 2
                ' is expected after the insert and this one update.
                Ui.Click(frm, "btnF8")
                Enter(frm, "txtSeibiUriNo", no)
                Dim sh As SheetView = Sheet(frm)
                Assert.That(sh.Cells(1, 4).Text, [Is].EqualTo("足場滅失"))
                sh.Cells(1, 9).Value = "直し"
                Ui.Click(frm, "btnF5")
            End Using
            Assert.That(ui.Messages, [Is].Empty)
            Dim dataNo As String = Val("SELECT SEIBIURI_DATA_NO FROM D57_SEIBIURI_HD WHERE KAISYA_CD = '0001' AND SEIBIURI_NO = " & no)
            Assert.That(Val("SELECT CNTER FROM D57_SEIBIURI_HD WHERE SEIBIURI_DATA_NO = " & dataNo), [Is].EqualTo("2"))
            Assert.That(Val("SELECT MESSON_BIKOU FROM D58_SEIBIURI_BD WHERE SEIBIURI_DATA_NO = " & dataNo), [Is].EqualTo("直し"))
        End Using
    End Sub

    <Test>
    Public Sub D57_Delete()
        Using ui As New Ui
            Dim no As String = NewSlip(ui)
            Dim dataNo As String = Val("SELECT SEIBIURI_DATA_NO FROM D57_SEIBIURI_HD WHERE KAISYA_CD = '0001' AND SEIBIURI_NO = " & no)
            ' The Yes answer is set before the form opens, so the delete confirmation is accepted.
            ' The header and the seibi body must be gone, and no inspection line may still point
            ' at the deleted data number.
            ui.Answer = DialogResult.Yes
            Using frm As FRM_D57_001 = Shown()
                Ui.Click(frm, "btnF9")
                Enter(frm, "txtSeibiUriNo", no)
                Ui.Click(frm, "btnF5")
            End Using
            Assert.That(Val("SELECT COUNT(*) FROM D57_SEIBIURI_HD WHERE SEIBIURI_DATA_NO = " & dataNo), [Is].EqualTo("0"))
            Assert.That(Val("SELECT COUNT(*) FROM D58_SEIBIURI_BD_SEIBI WHERE SEIBIURI_DATA_NO = " & dataNo), [Is].EqualTo("0"))
            Assert.That(Val("SELECT COUNT(*) FROM D54_KENSYU_BD WHERE MESSON_SEIBIURI_DATA_NO = " & dataNo), [Is].EqualTo("0"))
        End Using
    End Sub

    <Test>
    Public Sub D57_SalesDateIsRequired()
        Using ui As New Ui, frm As FRM_D57_001 = Shown()
            ' All headers are counted before the attempt. With the sales date blanked, F5 must
            ' give exactly one message and leave the count unchanged.
            Dim cnt As String = Val("SELECT COUNT(*) FROM D57_SEIBIURI_HD")
            Enter(frm, "txtKensyuNo", "5701")
            Ui.Find(Of Control)(frm, "txtUriYmd").Text = ""
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].EqualTo({"売上日を入力して下さい。"}))
            Assert.That(Val("SELECT COUNT(*) FROM D57_SEIBIURI_HD"), [Is].EqualTo(cnt))
        End Using
    End Sub
End Class
