''' <summary>
''' Searches with a date range and a code range, shows the rows in a grid, and writes the grid into
''' an Excel template for F10 or F11 output. The search button copies the inputs into m_Joken, fills
''' a new m_ds through GetData, and copies each row into the sheet. Printing reads the grid rather
''' than m_ds, so output always reflects the last search shown. The detail dialog can trigger a
''' fresh search with the current inputs.
''' </summary>
Public Class FRM_LU20_001
    Private Const C_XLS_SHEET_NM As String = "回収予定表"
    ''' <summary>
    ''' Each name serves three purposes: grid column header, column every search result table must
    ''' contain, and template marker "**" plus the name. Reordering or renaming changes all three
    ''' together.
    ''' </summary>
    Private ReadOnly m_Cols() As String = {"GRP_RM", "KAISYU_YMD1", "SEQSK_CD", "SEQSK_NM", "KAISYU_YMD2", "KAISYU_KIN", "FURIKOMI", "GENKIN", "TEGATA", "KOGITTE", "KOUFURI", "SONOTA"}
    Public m_ExcelTemplateNm As String
    Private m_ds As DataSet

    Private Sub FRM_LU20_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        ' PrintData looks for this file under gstrXlsDirNm, so the template must be named after
        ' the program ID and program name.
        m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
        m_Joken.Initialize()
        For Each s As String In {"予定日・請求先コード順", "請求先コード・予定日順", "営業担当者・予定日・請求先コード順", "営業担当者・請求先コード・予定日順", "予定日・請求先カナ順", "請求先カナ・予定日順", "営業担当者・予定日・請求先カナ順", "営業担当者・請求先カナ・予定日順"}
            cboTyohyo.AddList(s, "")
        Next
        ' The list index, not the text, becomes m_Joken.Tyohyo on search. The text is only reused
        ' as the printed title.
        cboTyohyo.SelectedIndex = 0
        spdMain_Sheet1.ColumnCount = m_Cols.Length
        For i As Integer = 0 To m_Cols.Length - 1
            spdMain_Sheet1.ColumnHeader.Cells(0, i).Text = m_Cols(i)
        Next
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        ' The check runs only when both ends are filled, and it compares strings. It is correct
        ' only while both dates use the same fixed-width digit form.
        If txtYoteiYmdFr.Text.Trim <> "" And txtYoteiYmdTo.Text.Trim <> "" And txtYoteiYmdFr.Text.Trim > txtYoteiYmdTo.Text.Trim Then
            Me.ActiveControl = txtYoteiYmdFr
            MessageBox.Show("予定日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        With m_Joken
            .Tyohyo = cboTyohyo.SelectedIndex
            .YoteiYmdFr = txtYoteiYmdFr.Text.Trim
            .YoteiYmdTo = txtYoteiYmdTo.Text.Trim
            .SeqskCdFr = txtSeqskCdFr.Text.Trim
            .SeqskCdTo = txtSeqskCdTo.Text.Trim
        End With
        ' A new DataSet and a cleared grid mean that a failed search leaves nothing from the
        ' previous one.
        m_ds = New DataSet
        spdMain_Sheet1.RowCount = 0
        If GetData(m_ds, strMsg) <> 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Rows from every returned table are appended in table order. A table lacking any m_Cols
        ' name throws on r(m_Cols(c)).
        For Each dt As DataTable In m_ds.Tables
            For Each r As DataRow In dt.Rows
                Dim i As Integer = spdMain_Sheet1.RowCount
                spdMain_Sheet1.RowCount = i + 1
                For c As Integer = 0 To m_Cols.Length - 1
                    spdMain_Sheet1.Cells(i, c).Value = r(m_Cols(c))
                Next
            Next
        Next
        If spdMain_Sheet1.RowCount = 0 Then MessageBox.Show("該当データがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Using frm As New FRM_LU20_002
            ' A dialog whose DialogResult is already Abort is never shown. Only an OK result
            ' repeats the search.
            If frm.DialogResult <> DialogResult.Abort AndAlso frm.ShowDialog(Me) = DialogResult.OK Then btnSearch_Click(Nothing, Nothing)
        End Using
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' F10 and F11 differ only in the flags passed to Output. F11 ignores chkPreview.
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_XLS_SHEET_NM, False, chkPreview.Checked)
    End Sub

    Protected Overrides Sub SubF11Syori()
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_XLS_SHEET_NM, True, False)
    End Sub

    ''' <summary>一覧の行をテンプレートの明細行(**列名)に1行ずつ書く</summary>
    Private Function PrintData() As Integer
        ' Returning -1 makes both output keys skip Output.
        If spdMain_Sheet1.RowCount = 0 Then
            MessageBox.Show("出力するデータがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If
        With XlsxReport1
            .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            .Report.Start(C_XLS_SHEET_NM)
            .Report.File()
            .Page.Start(C_XLS_SHEET_NM, "1-9999")
            .Cell("**TITLE").Value = cboTyohyo.Text
            ' Grid row i is written at offset i from each marker cell.
            For i As Integer = 0 To spdMain_Sheet1.RowCount - 1
                For c As Integer = 0 To m_Cols.Length - 1
                    .Cell("**" & m_Cols(c), 0, i).Value = spdMain_Sheet1.Cells(i, c).Value
                Next
            Next
            .Page.End()
            .Report.End()
        End With
        Return 0
    End Function
End Class
