Imports NUnit.Framework

''' <summary>The change-history inquiries MR32, MR42, MR52 and DR55 through their own forms.</summary>
<TestFixture>
Public Class ChangeHistoryTests
    ''' <summary>
    ''' Returns the text of the first control with that name anywhere in the form. The index throws
    ''' if no such control exists.
    ''' </summary>
    Private Shared Function Lbl(ByVal frm As Form, ByVal name As String) As String
        Return frm.Controls.Find(name, True)(0).Text
    End Function

    ''' <summary>Types the code, presses 表示 and returns the sheet's main and after columns of the row naming the field.</summary>
    Private Shared Function Show(ByVal frm As Form, ByVal cd As String, ByVal field As String) As String
        Ui.Find(Of Ctl_GcCdBox)(frm, "txtCd").Text = cd
        Ui.Click(frm, "btnHyoji")
        Return Row(frm, field)
    End Function

    ''' <summary>
    ''' Scans the spd1 sheet for the row whose first column equals the field name and joins columns
    ''' 2 and 3 with "|". Returns Nothing when no row names the field.
    ''' </summary>
    Private Shared Function Row(ByVal frm As Form, ByVal field As String) As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spd1")
        For i As Integer = 0 To sh.RowCount - 1
            If sh.Cells(i, 0).Text = field Then Return sh.Cells(i, 2).Text & "|" & sh.Cells(i, 3).Text
        Next
        Return Nothing
    End Function

    ''' <summary>Types the slip no into txtDenNo as the user changed it and runs the box's handler.</summary>
    Friend Shared Function DenNo(ByVal frm As Form, ByVal no As String, ByVal handler As String, ByVal e As EventArgs) As Ctl_GcColorText
        ' Modified is set so the form's handler treats the number as a user edit. The handler is a
        ' private method looked up by name: txtDenNo_ plus the given event.
        Dim txt As Ctl_GcColorText = Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo")
        txt.Text = no
        txt.Modified = True
        Ui.Invoke(frm, "txtDenNo_" & handler, txt, e)
        Return txt
    End Function

    <OneTimeSetUp>
    Public Sub Data()
        ' T12 has three log rows, the last two stamped one second apart. MR32 shows them as a new
        ' entry plus one change with before and after names.
        Sql("INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T12', N'旧商事', 0, 0, 0, '0001', '2026-12-01 09:00:00')",
            "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T12', N'旧商事', 1, 0, 1, '0001', '2026-12-02 09:00:00')",
            "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, TOKSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'T12', N'新商事', 2, 1, 1, '0001', '2026-12-02 09:00:01')",
            "INSERT INTO MR42_SIRSK_LOG (KAISYA_CD, SIRSK_CD, SIRSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'S12', N'一二資材', 0, 0, 0, '0001', '2026-12-01 09:00:00')",
            "INSERT INTO MR42_SIRSK_LOG (KAISYA_CD, SIRSK_CD, SIRSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'S12', N'一二資材', 3, 0, 0, '0001', '2026-12-03 09:00:00')",
            "INSERT INTO MR52_HIN_LOG (KAISYA_CD, HIN_CD, HIN_NM, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'H12', N'足場板', 1, 0, 1, '0001', '2026-12-02 09:00:00')",
            "INSERT INTO MR52_HIN_LOG (KAISYA_CD, HIN_CD, HIN_NM, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'H12', N'足場板Ｌ', 2, 1, 1, '0001', '2026-12-02 09:00:01')",
            "INSERT INTO D55_SEIBI_HD (KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, TEKI_NM, MNT_YMD) VALUES ('0001', 1201, '1201', '20261205', N'今の摘要', '2026-12-05 09:00:00')",
            "INSERT INTO DR55_SEIBI_HD_LOG (KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, TEKI_NM, LOG_FL, MNT_YMD) VALUES ('0001', 1201, '1201', '20261201', N'最初の摘要', 1, '2026-12-01 09:00:00')",
            "INSERT INTO M72_SEIBI_BNR (KAISYA_CD, SEIBI_BNR_CD, SEIBI_BNR_NM) VALUES ('0001', 'B12', N'足場整備')",
            "INSERT INTO D53_KENSYU_HD (KAISYA_CD, KENSYU_DATA_NO, KENSYU_NO, TOKSK_CD, GENBA_CD, TOKSK_NM1) VALUES ('0001', 1202, 12, 'T12', 'G12', N'一二建設')",
            "INSERT INTO D57_SEIBIURI_HD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD, MEMO, MNT_YMD) VALUES ('0001', 1202, 1202, 1202, '20261210', N'今のメモ', '2026-12-10 09:00:00')",
            "INSERT INTO DR57_SEIBIURI_HD_LOG (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD, MEMO, LOG_FL, MNT_YMD) VALUES ('0001', 1202, 1202, 1202, '20261201', N'最初のメモ', 1, '2026-12-01 09:00:00')")
    End Sub

    <Test>
    Public Sub MR32_ShowsTheLastChangeAndMovesBackToTheNewEntry()
        Using ui As New Ui, frm As FRM_MR32_001 = Ui.Shown(Of FRM_MR32_001)("MR32")
            ' The latest entry is shown first, with the before name in column 2 and the after name
            ' in column 3.
            Assert.That(Show(frm, "T12", "TOKSK_NM1"), [Is].EqualTo("旧商事|新商事"))
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("変更"))
            ' The counter shows position over total, each padded to three characters.
            Assert.That(Lbl(frm, "lblCounter"), [Is].EqualTo("  2/  2"))
            ' The entry's INPMAN code '0001' must appear as the text 担当者.
            Assert.That(Lbl(frm, "lblInpman"), [Is].EqualTo("担当者"))
            ' Prev steps back to the first entry, and After returns to the last one.
            Ui.Click(frm, "btnPrev")
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("新規"))
            Assert.That(Lbl(frm, "lblCounter"), [Is].EqualTo("  1/  2"))
            Ui.Click(frm, "btnAfter")
            Assert.That(Lbl(frm, "lblCounter"), [Is].EqualTo("  2/  2"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub MR32_CodeWithoutHistorySaysSo()
        Using ui As New Ui, frm As FRM_MR32_001 = Ui.Shown(Of FRM_MR32_001)("MR32")
            Show(frm, "NONE", "TOKSK_NM1")
            ' An unknown code must produce exactly this one message.
            Assert.That(ui.Messages, [Is].EqualTo({"変更履歴はありませんでした"}))
        End Using
    End Sub

    <Test>
    Public Sub MR42_ShowsTheDeletionAfterTheNewEntry()
        Using ui As New Ui, frm As FRM_MR42_001 = Ui.Shown(Of FRM_MR42_001)("MR42")
            ' Only the before column is checked, because the deletion's after column is not
            ' compared.
            Assert.That(Show(frm, "S12", "SIRSK_NM1"), Does.StartWith("一二資材|"))
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("削除"))
            Ui.Click(frm, "btnPrev")
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("新規"))
            Assert.That(Lbl(frm, "lblCounter"), [Is].EqualTo("  1/  2"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub MR42_ShowsAChangeWithoutItsAfterImage()
        ' S13's single row has NEW_CNTER 1 but no row with CNTER 1 to pair with. The form must
        ' still show it without any message.
        Sql("INSERT INTO MR42_SIRSK_LOG (KAISYA_CD, SIRSK_CD, SIRSK_NM1, LOG_FL, CNTER, NEW_CNTER, INPMAN, MNT_YMD) VALUES ('0001', 'S13', N'一三資材', 1, 0, 1, '0001', '2026-12-02 09:00:00')")
        Using ui As New Ui, frm As FRM_MR42_001 = Ui.Shown(Of FRM_MR42_001)("MR42")
            Assert.That(Show(frm, "S13", "SIRSK_NM1"), Does.StartWith("一三資材|"))
            Assert.That(ui.Messages, [Is].Empty)
            Assert.That(Lbl(frm, "lblLogFl"), [Is].EqualTo("変更"))
            ' With a single entry, Prev is disabled.
            Assert.That(Ui.Find(Of Button)(frm, "btnPrev").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub MR52_ShowsTheProductChangeBeforeAndAfter()
        Using ui As New Ui, frm As FRM_MR52_001 = Ui.Shown(Of FRM_MR52_001)("MR52")
            Assert.That(Show(frm, "H12", "HIN_NM"), [Is].EqualTo("足場板|足場板Ｌ"))
            ' The two H12 rows make up one entry, so the counter reads 1 of 1.
            Assert.That(Lbl(frm, "lblCounter"), [Is].EqualTo("  1/  1"))
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub DR55_SlipNoShowsItsHistoryAndMovesFirstAndLast()
        Using ui As New Ui, frm As MaintenanceHistoryForm = Ui.Shown(Of MaintenanceHistoryForm)("DR55")
            ' Enter in the slip number box loads the slip, and no message may appear.
            DenNo(frm, "1201", "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.That(ui.Messages, [Is].Empty)
            ' The two entries are the log row and the current header, and the form opens on the
            ' current one.
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            Assert.That(Lbl(frm, "lblTekiNm1"), [Is].EqualTo("今の摘要"))
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("1"))
            Assert.That(Lbl(frm, "lblTekiNm1"), [Is].EqualTo("最初の摘要"))
            Ui.Click(frm, "btnMoveLast")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("2"))
            ' F6 ends the inquiry and hides the header group.
            Ui.Click(frm, "btnF6")
            Assert.That(frm.Controls.Find("grpHd", True)(0).Visible, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub DR57_SlipNoShowsItsHistoryAndMovesFirstAndLast()
        Using ui As New Ui, frm As MaintenanceSalesForm = Ui.Shown(Of MaintenanceSalesForm)("DR57")
            DenNo(frm, "1202", "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.That(ui.Messages, [Is].Empty)
            ' The customer name comes through inspection 1202, not from the sales header.
            Assert.That(Lbl(frm, "lblTokskNm1"), [Is].EqualTo("一二建設"))
            Assert.That(Lbl(frm, "lblRirekiCnt"), [Is].EqualTo("2"))
            ' The memo is held in the shared MDL_Memo.g_sMemo, which the form updates as the
            ' position moves.
            Assert.That(MDL_Memo.g_sMemo, [Is].EqualTo("今のメモ"))
            Ui.Click(frm, "btnMoveFirst")
            Assert.That(Lbl(frm, "lblRirekiPos"), [Is].EqualTo("1"))
            Assert.That(MDL_Memo.g_sMemo, [Is].EqualTo("最初のメモ"))
            ' Ui closes MemoForm as soon as it appears, so the memo button does not block. Exactly
            ' one message is expected from that click.
            ui.CloseForms.Add("MemoForm")
            Ui.Click(frm, "btnMemo")
            Assert.That(ui.Messages.Count, [Is].EqualTo(1))
            Ui.Click(frm, "btnF6")
            Assert.That(frm.Controls.Find("grpHd", True)(0).Visible, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub M71_RegistersShowsAndDeletesUnitPrices()
        Using ui As New Ui, frm As FRM_M71_001 = Ui.Shown(Of FRM_M71_001)("M71")
            ' The combo item's text joins the code and name of the M72 row inserted in Data.
            Ui.Find(Of ComboBox)(frm, "cmbSeibiBnr").SelectedItem = "B12 足場整備"
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spd1")
            ' Column 0 holds the name, column 1 the product code, column 3 the price of 150 and
            ' column 4 a second value of 90. The price of 150 must be what gets saved.
            sh.Cells(0, 0).Text = "ケレン" : sh.Cells(0, 1).Text = "H12" : sh.Cells(0, 3).Text = "150" : sh.Cells(0, 4).Text = "90"
            Ui.Click(frm, "btnF5")
            Dim ds As New DataSet
            ' The return code is not checked here. The row count for category B12 is what gets
            ' checked.
            gcnnMain.ExecuteAdapterPrm("SELECT SEIBI_NM, TANKA, LINE_NO FROM M71_SEIBI_TANKA WHERE SEIBI_BNR_CD = 'B12'", ds)
            Assert.That(ds.Tables(0).Rows.Count, [Is].EqualTo(1))
            Assert.That(CDec(ds.Tables(0).Rows(0)("TANKA")), [Is].EqualTo(150D))
            ' Blanking the cell and pressing F6 must bring back the saved name, which shows that
            ' F6 reloads from the table.
            sh.Cells(0, 0).Text = ""
            Ui.Click(frm, "btnF6")
            Assert.That(sh.Cells(0, 0).Text, [Is].EqualTo("ケレン"))
            ' The delete confirmation must be answered Yes for F9 to clear the row.
            ui.Answer = DialogResult.Yes
            Ui.Click(frm, "btnF9")
            Assert.That(sh.Cells(0, 0).Text, [Is].Empty)
            Assert.That(ui.Messages, [Is].EqualTo({"削除しますか？"}))
        End Using
    End Sub

    <Test>
    Public Sub M71_RegisterWithoutCategoryOrWithBadPriceIsRefused()
        Using ui As New Ui, frm As FRM_M71_001 = Ui.Shown(Of FRM_M71_001)("M71")
            ' F5 before any category is chosen gives the first message. After a category is
            ' chosen, the non-numeric price on row 1 gives the second.
            Ui.Click(frm, "btnF5")
            Ui.Find(Of ComboBox)(frm, "cmbSeibiBnr").SelectedItem = "B12 足場整備"
            Dim sh As FarPoint.Win.Spread.SheetView = Ui.Sheet(frm, "spd1")
            sh.Cells(0, 0).Text = "ケレン" : sh.Cells(0, 3).Text = "abc"
            Ui.Click(frm, "btnF5")
            Assert.That(ui.Messages, [Is].EqualTo({"整備分類を選択して下さい。", "1行目の単価を数値で入力して下さい。"}))
        End Using
    End Sub

    <Test>
    Public Sub DR55_UnknownSlipNoIsRejected()
        Using ui As New Ui, frm As MaintenanceHistoryForm = Ui.Shown(Of MaintenanceHistoryForm)("DR55")
            ' Validating an unknown number clears the box without any message. Nothing is passed
            ' as the event arguments.
            Dim txt As Ctl_GcColorText = DenNo(frm, "9999", "Validating", Nothing)
            Assert.That(txt.Text, [Is].Empty)
            Assert.That(ui.Messages, [Is].Empty)
        End Using
    End Sub
End Class
