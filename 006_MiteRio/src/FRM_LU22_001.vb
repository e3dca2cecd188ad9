''' <summary>
''' Searches and prints a grid of balance rows. The constructor builds one grid column per name in
''' m_Cols. The search handler copies the criteria into m_Joken, then fills the grid from
''' GetZandaka_OYA after LoadCompany succeeds. SubF10Syori and SubF11Syori both call PrintData,
''' which writes one Excel template page per grid row and then calls Output. The grid is the
''' hand-off between search and print, so printing uses whatever rows the last search left.
''' </summary>
Public Class FRM_LU22_001
    Private Const C_XLS_SHEET_NM As String = "残高確認書"
    ''' <summary>
    ''' This column order is shared by the grid, the query result and the template. Grid column c is
    ''' filled from result column m_Cols(c) and written to the template cell named "**" plus that
    ''' name. Adding a name here needs a matching result column and template cell.
    ''' </summary>
    Private ReadOnly m_Cols() As String = {"TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "KEISYO_NM", "POST_NO", "ADR1", "ADR2", "JIGYOU_NM", "END_ZAN"}
    Public m_ExcelTemplateNm As String

    Private Sub FRM_LU22_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        ' The template name is built from the program ID and gstrPgNm. PrintData looks for it
        ' under gstrXlsDirNm.
        m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
        m_Joken.Initialize()
        ' The date box defaults to today's date as eight digits, year first.
        txtKikan.Text = Now.ToString("yyyyMMdd")
        spdMain_Sheet1.ColumnCount = m_Cols.Length
        For i As Integer = 0 To m_Cols.Length - 1
            spdMain_Sheet1.ColumnHeader.Cells(0, i).Text = m_Cols(i)
        Next
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        If txtKikan.Text.Trim = "" Then
            Me.ActiveControl = txtKikan
            MessageBox.Show("基準日を入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        With m_Joken
            .Kikan = txtKikan.Text.Trim
            .Hasou = txtHasou.Text.Trim
            .Henshin = txtHenshin.Text.Trim
            .SeqskCdFr = txtSeqskCdFr.Text.Trim
            .SeqskCdTo = txtSeqskCdTo.Text.Trim
            .Zanzero = chkZanzero.Checked
            .OyakoSyuyaku = chkOyakoSyuyaku.Checked
        End With
        ' The grid is emptied before the queries, so a failed search leaves no rows from an
        ' earlier search to print.
        spdMain_Sheet1.RowCount = 0
        ' OrElse skips the balance query when LoadCompany fails. Either failure shows the message
        ' left in strMsg.
        If LoadCompany(strMsg) <> gint_RTN_OK OrElse GetZandaka_OYA(ds, strMsg) <> gint_RTN_OK Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The row count comes from the first result table, and cells are read by name in m_Cols
        ' order.
        spdMain_Sheet1.RowCount = ds.Tables(0).Rows.Count
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            For c As Integer = 0 To m_Cols.Length - 1
                spdMain_Sheet1.Cells(i, c).Value = ds.Tables(0).Rows(i)(m_Cols(c))
            Next
        Next
        If spdMain_Sheet1.RowCount = 0 Then MessageBox.Show("該当データがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' This differs from SubF11Syori only in the two flags it passes to Output. Output runs
        ' only when PrintData returns 0.
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_XLS_SHEET_NM, False, chkPreview.Checked)
    End Sub

    Protected Overrides Sub SubF11Syori()
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_XLS_SHEET_NM, True, False)
    End Sub

    ''' <summary>一覧の請求先ごとに1ページの確認書を書く</summary>
    Private Function PrintData() As Integer
        ' An empty grid returns -1, so neither caller reaches Output.
        If spdMain_Sheet1.RowCount = 0 Then
            MessageBox.Show("出力するデータがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If
        With XlsxReport1
            .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            .Report.Start(C_XLS_SHEET_NM)
            .Report.File()
            For i As Integer = 0 To spdMain_Sheet1.RowCount - 1
                ' Each grid row starts its own page, so N rows give N pages.
                .Page.Start(C_XLS_SHEET_NM, "1-9999")
                For c As Integer = 0 To m_Cols.Length - 1
                    .Cell("**" & m_Cols(c)).Value = spdMain_Sheet1.Cells(i, c).Value
                Next
                ' The company name, address (ADR1 followed by ADR2) and phone come from gusrKaiSya
                ' and are the same on every page.
                .Cell("**KAISYA_NM").Value = gusrKaiSya.KAISYA_NM
                .Cell("**KAISYA_ADR").Value = gusrKaiSya.ADR1 & gusrKaiSya.ADR2
                .Cell("**KAISYA_TELNO").Value = gusrKaiSya.TELNO
                ' Dates come from m_Joken as set by the last search, not from the text boxes.
                ' Edits made after searching therefore do not reach the printout.
                .Cell("**KIKAN").Value = Com06_DayFmt(m_Joken.Kikan)
                .Cell("**HASOU").Value = Com06_DayFmt(m_Joken.Hasou)
                .Cell("**HENSHIN").Value = Com06_DayFmt(m_Joken.Henshin)
                .Page.End()
            Next
            .Report.End()
        End With
        Return 0
    End Function
End Class
