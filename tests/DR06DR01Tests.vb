Imports NUnit.Framework

''' <summary>The C# history inquiries DR06 (orders) and DR01 (estimates) through their own forms.</summary>
<TestFixture>
Public Class DR06DR01Tests
    ''' <summary>
    ''' Searches all nested controls and takes the first match by name, so a misspelled name fails
    ''' with an index error rather than a clear assertion.
    ''' </summary>
    Private Shared Function Lbl(ByVal frm As Form, ByVal name As String) As String
        Return frm.Controls.Find(name, True)(0).Text
    End Function

    Private Shared Function Cell(ByVal frm As Form, ByVal r As Integer, ByVal c As Integer) As String
        ' Reads the displayed text of one cell on the first sheet of grid spd1. The tests use row
        ' 0, the first detail line, and column 1, where the product code shows.
        Return Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").Sheets(0).Cells(r, c).Text
    End Function

    ''' <summary>Types the number into the key box and presses Enter in it.</summary>
    Private Shared Sub Enter(ByVal frm As Form, ByVal box As String, ByVal no As String)
        Dim txt As Control = Ui.Find(Of Control)(frm, box)
        txt.Text = no
        ' Calls the form's private KeyDown handler by reflection instead of sending a key, so the
        ' form needs no focus. The handler must be a non-public instance method named exactly box
        ' plus _KeyDown; otherwise GetMethod returns Nothing and the call throws.
        frm.GetType.GetMethod(box & "_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>From the first of two entries, next, previous and last move the position.</summary>
    Private Shared Sub NextPreviousLast(ByVal frm As Form)
        ' Each pair is a button and the position label expected after it. Starting from 1, Next
        ' gives 2, Previous gives 1 and Last gives 2, which holds only while the number has
        ' exactly two entries.
        For Each m As String() In {({"btnMoveNext", "2"}), ({"btnMovePrevious", "1"}), ({"btnMoveLast", "2"})}
            Ui.Click(frm, m(0))
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo(m(1)))
        Next
    End Sub

    ''' <summary>
    ''' Each inquiry gets one log row and one live row under the same data number, 60601 for orders
    ''' and 60101 for estimates, which is why the entry count reads 2. The log rows also carry a
    ''' second detail line with GYO_SYU_FL 1 and KIN 10 beside the product line of 100.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("DR06")
        Sql("INSERT INTO DR06_JYU_HD_LOG (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, KENMEI, LOG_FL, MNT_YMD) VALUES ('0001', 60601, '    J0601', '20200101', N'最初の件名', 1, '2026/12/01 09:00:00')",
            "INSERT INTO DR07_JYU_BD_LOG (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, KIN, MNT_YMD) VALUES ('0001', 60601, 1, 1, 0, 'H06A', 100, '2026/12/01 09:00:00'), ('0001', 60601, 1, 1, 1, '', 10, '2026/12/01 09:00:00')",
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, KENMEI, MNT_YMD) VALUES ('0001', 60601, '    J0601', '20200102', N'今の件名', '2026/12/02 09:00:00')",
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, KIN) VALUES ('0001', 60601, 1, 1, 0, 'H06B', 200)",
            "INSERT INTO DR01_MIT_HD_LOG (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_NM1, MIT_STATE, LOG_FL, MNT_YMD) VALUES ('0001', 60101, '    M0101', '20200101', N'旧建設', 10, 1, '2026/12/01 09:00:00')",
            "INSERT INTO DR02_MIT_BD_LOG (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, KIN, MNT_YMD) VALUES ('0001', 60101, 1, 1, 0, 'H01A', 100, '2026/12/01 09:00:00'), ('0001', 60101, 1, 1, 1, '', 10, '2026/12/01 09:00:00')",
            "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_NM1, MIT_STATE, MNT_YMD) VALUES ('0001', 60101, '    M0101', '20200102', N'新建設', 1, '2026/12/02 09:00:00')",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, GYO_SYU_FL, HIN_CD, KIN) VALUES ('0001', 60101, 1, 1, 0, 'H01B', 200)")
    End Sub

    <Test>
    Public Sub DR06_OrderNoShowsItsHistory()
        Using ui As New Ui, frm As FRM_DR06_001 = Ui.Shown(Of FRM_DR06_001)("DR06")
            ' The stored number is right-aligned with leading spaces while the typed one is not,
            ' so finding it depends on the form padding the input before the lookup.
            Enter(frm, "txtKnskJyuNo", "J0601")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            Assert.That(Lbl(frm, "lblKenmei"), [Is].EqualTo("今の件名"))
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("現在"))
            Assert.That(Cell(frm, 0, 1), [Is].EqualTo("H06B"))
            ' The live row is shown first, and its total is only its own single line of 200.
            Assert.That(Lbl(frm, "lblGokeiKin"), [Is].EqualTo("200"))
        End Using
    End Sub

    <Test>
    Public Sub DR06_MovesFirstPreviousNextLast()
        Using ui As New Ui, frm As FRM_DR06_001 = Ui.Shown(Of FRM_DR06_001)("DR06")
            Enter(frm, "txtKnskJyuNo", "J0601")
            ' First moves to the log row, which shows its heading and product H06A.
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("1"))
            Assert.That(Lbl(frm, "lblKenmei"), [Is].EqualTo("最初の件名"))
            Assert.That(Cell(frm, 0, 1), [Is].EqualTo("H06A"))
            ' The 10 comes from the log's GYO_SYU_FL 1 line, not from the product line's 100.
            Assert.That(Lbl(frm, "lblKihonSum"), [Is].EqualTo("10"))
            NextPreviousLast(frm)
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub DR06_UnknownOrderNoGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_DR06_001 = Ui.Shown(Of FRM_DR06_001)("DR06")
            Enter(frm, "txtKnskJyuNo", "NONE")
            ' EqualTo on the whole list means the not-found message is the only dialog raised.
            Assert.That(ui.Messages, [Is].EqualTo({"入力された受注Noは存在しません。"}))
        End Using
    End Sub

    <Test>
    Public Sub DR01_EstimateNoShowsItsHistory()
        Using ui As New Ui, frm As FRM_DR01_001 = Ui.Shown(Of FRM_DR01_001)("DR01")
            Enter(frm, "txtKnskMitNo", "M0101")
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            Assert.That(Lbl(frm, "lblTokskNm1"), [Is].EqualTo("新建設"))
            Assert.That(Cell(frm, 0, 1), [Is].EqualTo("H01B"))
            Assert.That(Lbl(frm, "lblGokeiKin"), [Is].EqualTo("200"))
        End Using
    End Sub

    <Test>
    Public Sub DR01_MovesFirstPreviousNextLast()
        Using ui As New Ui, frm As FRM_DR01_001 = Ui.Shown(Of FRM_DR01_001)("DR01")
            Enter(frm, "txtKnskMitNo", "M0101")
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("1"))
            Assert.That(Lbl(frm, "lblTokskNm1"), [Is].EqualTo("旧建設"))
            ' On the log row the total is 110, the product line's 100 plus the GYO_SYU_FL 1 line's
            ' 10.
            Assert.That(Lbl(frm, "lblGokeiKin"), [Is].EqualTo("110"))
            ' The log row's MIT_STATE of 10 must select this radio button; the live row holds 1.
            Assert.That(Ui.Find(Of RadioButton)(frm, "radMitState_KariMit").Checked, [Is].True)
            NextPreviousLast(frm)
            ' Moving between entries must raise no dialogs at all.
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub DR01_UnknownEstimateNoGetsTheCodesMessage()
        Using ui As New Ui, frm As FRM_DR01_001 = Ui.Shown(Of FRM_DR01_001)("DR01")
            Enter(frm, "txtKnskMitNo", "NONE")
            ' Same not-found check as for orders, with the estimate-number message as the only one
            ' shown.
            Assert.That(ui.Messages, [Is].EqualTo({"入力された見積Noは存在しません。"}))
        End Using
    End Sub
End Class
