Imports NUnit.Framework
Imports FarPoint.Win.Spread

''' <summary>The supplier master M42 and the product master M52 through their own forms.</summary>
<TestFixture>
Public Class M42M52Tests
    ''' <summary>Switches the master form to its list, searches by code and returns the list sheet.</summary>
    Private Shared Function ListOf(ByVal frm As Form, ByVal cd As String) As SheetView
        ' F8 switches the form to its list, and the wait lets that finish before the search radio
        ' and key box are set. The second wait lets the display button's search complete, so the
        ' caller reads spdMaster's active sheet only after its rows are filled.
        Ui.Click(frm, "btnF8")
        Ui.Wait(frm)
        Ui.Find(Of RadioButton)(frm, "radSearchCd").Checked = True
        Ui.Find(Of Control)(frm, "txtJoken").Text = cd
        Ui.Click(frm, "btnHyoji")
        Ui.Wait(frm)
        Return Ui.Find(Of FpSpread)(frm, "spdMaster").ActiveSheet
    End Function

    ''' <summary>
    ''' Logs in as M42 once for the fixture and seeds the rows the tests read. There are three
    ''' suppliers with codes ending A, U and D, used for search, update and delete, and all share
    ''' collection code K42. The rest are classification B52, two tax kinds, product kind 111 and
    ''' three products following the same A/U/D pattern. Product kind 111 is inserted only when it
    ''' is absent. The M29_TANTO update changes the 0001 user's row only while its YAKU is still
    ''' empty.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Data()
        TestServer.Login("M42")
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIRSK_KM, SIHSK_CD, EIG_TNT_CD, KAISYU_CD1, OYA_FL, SIYO_KBN) VALUES ('0001', 'S42A', N'四二商事', N'四二', N'ヨンニ', 'S42A', '0001', 'K42', 1, 1), ('0001', 'S42U', N'更新前', N'前', N'マエ', 'S42U', '0001', 'K42', 1, 1), ('0001', 'S42D', N'削除', N'削', N'サク', 'S42D', '0001', 'K42', 1, 1)",
            "INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, KAISYU_NM, LINE_NO, KAISYU_SYU_FL) VALUES ('0001', 'K42', N'四二振込', 1, 1)",
            "INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) VALUES ('0001', '1', 'B52', N'五二分類')",
            "UPDATE M29_TANTO SET YAKU = '0' WHERE KAISYA_CD = '0001' AND TAN_CD = '0001' AND YAKU = ''",
            "INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN) VALUES ('U52', N'課税売上', 1), ('S52', N'課税仕入', 2)",
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, SIYO_KBN) SELECT '0001', '111', N'レンタル', N'レンタル', 1 WHERE NOT EXISTS (SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = '111')",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, HIN_BNR_CD1, HIN_SYU_CD, SIYO_KBN) VALUES ('0001', 'H52A', N'五二足場', N'五二', N'ゴニ', 'B52', '111', 1), ('0001', 'H52U', N'更新前', N'前', N'マエ', 'B52', '111', 1), ('0001', 'H52D', N'削除', N'削', N'サク', 'B52', '111', 1)")
    End Sub

    <Test>
    Public Sub M42_SearchListsTheSupplier()
        Using ui As New Ui, frm As FRM_M42_001 = Ui.Shown(Of FRM_M42_001)("M42")
            ' Column 2 of the supplier list holds the code. RowOf gives a negative row when the
            ' code is not found, and that is what the first assert catches.
            Dim sh = ListOf(frm, "S42A"), r As Integer = Ui.RowOf(sh, 2, "S42A")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            ' Columns 3 and 6 must show the seeded SIRSK_NM1 and SIRSK_RM, joined with "|" so one
            ' comparison checks both.
            Assert.That(sh.Cells(r, 3).Text & "|" & sh.Cells(r, 6).Text, [Is].EqualTo("四二商事|四二"))
        End Using
    End Sub

    <Test>
    Public Sub M42_SearchTrimsTheKeyBoxOnTheFormsThread()
        Dim check As Boolean = Control.CheckForIllegalCrossThreadCalls
        ' With CheckForIllegalCrossThreadCalls on, touching a control from a thread other than the
        ' one that created it throws. The search therefore has to read and write back the key box
        ' on the form's thread. The previous setting is kept and restored in Finally, so later
        ' tests run with their usual setting.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Using ui As New Ui, frm As FRM_M42_001 = Ui.Shown(Of FRM_M42_001)("M42")
                ' The key is padded with one space on each side. The row must still be found, and
                ' txtJoken must read back trimmed.
                Dim sh = ListOf(frm, " S42A ")
                Assert.That(Ui.RowOf(sh, 2, "S42A"), [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
                Assert.That(Ui.Find(Of Control)(frm, "txtJoken").Text, [Is].EqualTo("S42A"))
            End Using
        Finally
            Control.CheckForIllegalCrossThreadCalls = check
        End Try
    End Sub

    ''' <summary>Enters a code and name on the master's detail view, lets fill enter the rest and returns the messages after F5.</summary>
    Private Shared Function Kobetu(Of T As Form)(ByVal pgId As String, ByVal cd As String, ByVal nm As String, ByVal fill As Action(Of Form)) As List(Of String)
        Using ui As New Ui, frm As T = Ui.Shown(Of T)(pgId)
            ' Any question raised through the Ui harness gets Yes, so a confirmation on F5 does
            ' not stop the save.
            ui.Answer = DialogResult.Yes
            Ui.Find(Of Control)(frm, "txtCd").Text = cd
            ' Setting Text from code raises no Validated event, so the form's txtCd_Validated
            ' handler is called directly. This lets the form react to the new code before the name
            ' is entered.
            Ui.Invoke(frm, "txtCd_Validated", frm, EventArgs.Empty)
            Dim txt = Ui.Find(Of TextBox)(frm, "txtNm1")
            txt.Text = nm
            ' Assigning Text from code leaves TextBox.Modified False. It is set by hand so the
            ' name counts as edited.
            txt.Modified = True
            Ui.Find(Of Control)(frm, "txtRm").Text = nm
            ' The caller's fill delegate enters the fields each master needs besides code, name
            ' and short name.
            fill(frm)
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            ' The message list is taken inside Using, so the caller still has it after the form is
            ' disposed.
            Return ui.Messages
        End Using
    End Function

    Private Shared Sub M42Fill(ByVal frm As Form)
        ' The rep 0001 and collection code K42 both exist in the fixture's data. As a result, the
        ' name alone decides whether the save passes.
        Ui.Find(Of Control)(frm, "txtEigTntCd").Text = "0001"
        Ui.Find(Of Control)(frm, "txtKaisyuCd1").Text = "K42"
    End Sub

    <Test>
    Public Sub M42_RegisterWritesANewSupplier()
        Dim msgs = Kobetu(Of FRM_M42_001)("M42", "S42N", "新仕入先", AddressOf M42Fill)
        ' The short name and SIHSK_CD were never typed. The query still expects the short name to
        ' equal the name and SIHSK_CD to equal the supplier code S42N.
        Assert.That(Val("SELECT COUNT(*) FROM M42_SIRSK WHERE SIRSK_CD = 'S42N' AND SIRSK_NM1 = '新仕入先' AND SIRSK_RM = '新仕入先' AND SIHSK_CD = 'S42N'"), [Is].EqualTo("1"), String.Join("|", msgs))
    End Sub

    <Test>
    Public Sub M42_RegisterRequiresAName()
        Dim msgs = Kobetu(Of FRM_M42_001)("M42", "S42R", "", AddressOf M42Fill)
        Assert.That(Val("SELECT COUNT(*) FROM M42_SIRSK WHERE SIRSK_CD = 'S42R'"), [Is].EqualTo("0"))
        ' The comparison is exact against a one-element array, so the name-required message must
        ' be the only one shown.
        Assert.That(msgs, [Is].EqualTo({"仕入先名を入力して下さい。"}))
    End Sub

    <Test>
    Public Sub M42_RegisterUpdatesAChangedRow()
        Using ui As New Ui, frm As FRM_M42_001 = Ui.Shown(Of FRM_M42_001)("M42")
            ui.Answer = DialogResult.Yes
            Dim sh = ListOf(frm, "S42U"), r As Integer = Ui.RowOf(sh, 2, "S42U")
            ' Column 3 is the name cell. Writing "1" to column 0 marks the row as changed, so F5
            ' updates it.
            sh.Cells(r, 3).Text = "更新後"
            sh.Cells(r, 0).Value = "1"
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            ' The query joins the name and CNTER into one string, so one value checks both. For
            ' example, 更新後 with CNTER 1 gives 更新後1.
            Assert.That(Val("SELECT SIRSK_NM1 || CNTER FROM M42_SIRSK WHERE SIRSK_CD = 'S42U'"), [Is].EqualTo("更新後1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M42_RegisterDeletesATickedRow()
        Using ui As New Ui, frm As FRM_M42_001 = Ui.Shown(Of FRM_M42_001)("M42")
            ui.Answer = DialogResult.Yes
            Dim sh = ListOf(frm, "S42D")
            ' In the supplier list, column 1 is the delete tick. The product list uses column 2,
            ' because its layout differs.
            sh.Cells(Ui.RowOf(sh, 2, "S42D"), 1).Value = True
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M42_SIRSK WHERE SIRSK_CD = 'S42D'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub

    Private Shared Sub M52Fill(ByVal frm As Form)
        ' Classification B52 is seeded. Index 0 picks the first entry of both tax combos without
        ' depending on their item text.
        Ui.Find(Of Control)(frm, "txtHinBnrCd1").Text = "B52"
        Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboKazeiUricd").SelectedIndex = 0
        Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboKazeiSircd").SelectedIndex = 0
    End Sub

    <Test>
    Public Sub M52_RegisterRefusesSingleItemControlForAProductInUse()
        ' H52T is referenced by a quote detail row in D02_MIT_BD. That use is what should block
        ' changing its single-item flag.
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, HIN_KM, HIN_BNR_CD1, HIN_SYU_CD, ZAIKO_YOUHI, TANA_HOU, SIYO_KBN) VALUES ('0001', 'H52T', N'単品前', N'単品前', N'タン', 'B52', '111', 1, 3, 1)",
            "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1) VALUES ('0001', 5201, 1, 1, 'H52T', N'単品前')")
        Dim msgs = Kobetu(Of FRM_M52_001)("M52", "H52T", "単品前", Sub(frm)
                                                                       M52Fill(frm)
                                                                       ' Besides the usual fields, FK04's helper selects
                                                                       ' the entry "1" in cboTanpinFl.
                                                                       FK04.FK04_GetComboSelectIndex(Ui.Find(Of GrapeCity.Win.Editors.GcComboBox)(frm, "cboTanpinFl"), "1")
                                                                   End Sub)
        ' Has.Some allows other messages alongside the refusal. Afterwards TANPIN_FL must still
        ' read 0, so nothing was written.
        Assert.That(msgs, Has.Some.EqualTo("この商品は見積データで使用されているため単品管理フラグを変更できません(商品コード[H52T])"), String.Join("|", msgs))
        Assert.That(Val("SELECT TANPIN_FL FROM M52_HIN WHERE HIN_CD = 'H52T'"), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub M52_SearchListsTheProduct()
        Using ui As New Ui, frm As FRM_M52_001 = Ui.Shown(Of FRM_M52_001)("M52")
            ' In the product list the code is in column 3, the name in column 6 and the short name
            ' in column 8.
            Dim sh = ListOf(frm, "H52A"), r As Integer = Ui.RowOf(sh, 3, "H52A")
            Assert.That(r, [Is].GreaterThanOrEqualTo(0), String.Join("|", ui.Messages))
            Assert.That(sh.Cells(r, 6).Text & "|" & sh.Cells(r, 8).Text, [Is].EqualTo("五二足場|五二"))
        End Using
    End Sub

    <Test>
    Public Sub M52_RegisterWritesANewProduct()
        Dim msgs = Kobetu(Of FRM_M52_001)("M52", "H52N", "新商品", AddressOf M52Fill)
        ' The query checks the name, the short name copied from it and the classification typed by
        ' M52Fill, all in one row.
        Assert.That(Val("SELECT COUNT(*) FROM M52_HIN WHERE HIN_CD = 'H52N' AND HIN_NM = '新商品' AND HIN_RM = '新商品' AND HIN_BNR_CD1 = 'B52'"), [Is].EqualTo("1"), String.Join("|", msgs))
    End Sub

    <Test>
    Public Sub M52_RegisterRequiresAName()
        Dim msgs = Kobetu(Of FRM_M52_001)("M52", "H52R", "", AddressOf M52Fill)
        Assert.That(Val("SELECT COUNT(*) FROM M52_HIN WHERE HIN_CD = 'H52R'"), [Is].EqualTo("0"))
        Assert.That(msgs, [Is].EqualTo({"品名を入力して下さい。"}))
    End Sub

    <Test>
    Public Sub M52_RegisterUpdatesAChangedRow()
        Using ui As New Ui, frm As FRM_M52_001 = Ui.Shown(Of FRM_M52_001)("M52")
            ui.Answer = DialogResult.Yes
            Dim sh = ListOf(frm, "H52U"), r As Integer = Ui.RowOf(sh, 3, "H52U")
            sh.Cells(r, 6).Text = "更新後"
            ' Column 0 set to "1" marks the row as changed, as in the supplier list. After one
            ' update, name 更新後 and CNTER 1 read back as 更新後1.
            sh.Cells(r, 0).Value = "1"
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT HIN_NM || CNTER FROM M52_HIN WHERE HIN_CD = 'H52U'"), [Is].EqualTo("更新後1"), String.Join("|", ui.Messages))
        End Using
    End Sub

    <Test>
    Public Sub M52_TextOutputWritesTheProducts()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "M52Test.txt"), cols As New List(Of MstDef.gtypMstListKoumoku)
        ' The list form is shown in the same Using before the output form. Both are disposed
        ' before the file is read.
        Using ui As New Ui, main As FRM_M52_001 = Ui.Shown(Of FRM_M52_001)("M52"), frm As New FRM_M52_002
            frm.Show()
            Application.DoEvents()
            ' CreateKoumokuList fills cols, which MakeTxt then uses as its column list. MakeTxt
            ' writes to path with comma separators and must return 0.
            Ui.Invoke(frm, "CreateKoumokuList", cols)
            Assert.That(Ui.Invoke(frm, "MakeTxt", cols, path, True, ",", "", ""), [Is].EqualTo(0), String.Join("|", ui.Messages))
        End Using
        ' The file is read as Shift_JIS. One line must contain "H52A," (the code followed by the
        ' separator) and one line the product name.
        Assert.That(IO.File.ReadAllLines(path, Text.Encoding.GetEncoding("shift_jis")), Has.Some.Contains("H52A,").And.Some.Contains("五二足場"))
    End Sub

    <Test>
    Public Sub M52_RegisterDeletesATickedRow()
        Using ui As New Ui, frm As FRM_M52_001 = Ui.Shown(Of FRM_M52_001)("M52")
            ui.Answer = DialogResult.Yes
            Dim sh = ListOf(frm, "H52D")
            sh.Cells(Ui.RowOf(sh, 3, "H52D"), 2).Value = True
            Ui.Click(frm, "btnF5")
            Ui.Wait(frm)
            Assert.That(Val("SELECT COUNT(*) FROM M52_HIN WHERE HIN_CD = 'H52D'"), [Is].EqualTo("0"), String.Join("|", ui.Messages))
        End Using
    End Sub
    <Test>
    Public Sub M57_NewUnitWithoutStockDateIsSaved()
        ' A warehouse S57 and a product H57 with TANPIN_FL 1 and ZAIKO_YOUHI 1 are seeded inside
        ' this test only.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SOUKO_KBN, SIYO_KBN) VALUES ('0001', 'S57', N'五七倉庫', N'五七', 1, 1)",
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN, TANPIN_FL) VALUES ('0001', 'H57', N'五七発電機', N'五七', 1, 1, 1)")
        Using ui As New Ui, frm As FRM_M57_001 = Ui.Shown(Of FRM_M57_001)("M57")
            Ui.Find(Of Control)(frm, "txtHinCd").Text = "H57"
            ' Confirming the product code loads the unit grid for H57 before any cell is entered.
            Ui.Click(frm, "btnKakutei")
            Ui.Wait(frm)
            ' enter opens the grid editor on row 0 at the given column and types into the named
            ' editor control. It then closes the editor with HideEditor(True), the same path a
            ' typed cell takes.
            Dim enter = Sub(col As Integer, editor As String, text As String)
                            Ui.Invoke(frm, "ShowEditor", 0, col)
                            Ui.Find(Of Control)(frm, editor).Text = text
                            Ui.Invoke(frm, "HideEditor", True)
                        End Sub
            ' The management number, warehouse and acquisition date are entered, but no stock
            ' date, which is the case under test.
            enter(FRM_M57_001.enmCol.KanriNo, "txtItiranCd", "N57")
            enter(FRM_M57_001.enmCol.SoukoCd, "txtItiranMstCd", "S57")
            enter(FRM_M57_001.enmCol.SyutokuYmd, "txtItiranDate", "20190401")
            Ui.Press(frm, "btnF5")
            Ui.Wait(frm)
            ' The unit row keyed by H57 and N57 must exist with the typed acquisition date
            ' unchanged.
            Assert.That(Val("SELECT SYUTOKU_YMD FROM M57_TANPIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'H57' AND KANRI_NO = 'N57'"), [Is].EqualTo("20190401"), String.Join("|", ui.Messages))
        End Using
    End Sub
End Class
