Public Class FRM_LU06_001
    Private m_Cols As New List(Of String)

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
        For Each s As String In {"得意先別受注明細表", "商品別受注明細表", "担当者別受注明細表", "得意先別受注明細表(２行形式)", "受注残明細表", "受注合計表"}
            cboJoken.AddList(s, "")
        Next
        cboJoken.SelectedIndex = 0
    End Sub

    Private Sub cboJoken_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJoken.SelectedIndexChanged
        Dim strMsg As String = ""
        If SetDefaultJoken(cboJoken.Text, strMsg) <> 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        spdMain_Sheet1.RowCount = 0
        If txtDenYmdFr.Text.Trim <> "" And txtDenYmdTo.Text.Trim <> "" And txtDenYmdFr.Text.Trim > txtDenYmdTo.Text.Trim Then
            Me.ActiveControl = txtDenYmdFr
            MessageBox.Show("受注日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
        m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
        m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中")
        Try
            If If(m_Joken.SyukeiGokei, GetGokeiData(ds, strMsg), GetData(ds, strMsg)) <> 0 Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Finally
            m_frmSyori.Close()
            m_frmSyori = Nothing
        End Try
        Dim dt As DataTable = ds.Tables(0)
        m_Cols.Clear()
        spdMain_Sheet1.ColumnCount = 0
        For Each c As CellDef In m_Joken.Hyoji_1.Concat(m_Joken.Hyoji_2)
            If dt.Columns.Contains(c.fieldNm) Then m_Cols.Add(c.fieldNm) : spdMain_Sheet1.ColumnCount = m_Cols.Count : spdMain_Sheet1.ColumnHeader.Cells(0, m_Cols.Count - 1).Text = c.JpnNm
        Next
        If m_Cols.Count = 0 Then
            For Each c As DataColumn In dt.Columns
                m_Cols.Add(c.ColumnName) : spdMain_Sheet1.ColumnCount = m_Cols.Count : spdMain_Sheet1.ColumnHeader.Cells(0, m_Cols.Count - 1).Text = c.ColumnName
            Next
        End If
        spdMain_Sheet1.RowCount = dt.Rows.Count
        For i As Integer = 0 To dt.Rows.Count - 1
            For c As Integer = 0 To m_Cols.Count - 1
                spdMain_Sheet1.Cells(i, c).Value = dt.Rows(i)(m_Cols(c))
            Next
        Next
        If dt.Rows.Count = 0 Then MessageBox.Show("集計結果は０件でした。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Using frm As New FRM_LU06_002
            If frm.ShowDialog(Me) = DialogResult.OK Then btnSearch_Click(Nothing, Nothing)
        End Using
    End Sub

    Protected Overrides Sub SubF10Syori()
        If PrintData() <> 0 Then Exit Sub
        Using frm As New FRM_COM01_Preview(C_MSGBOX_TITLE, gstrMyTmpDirNm & "\" & C_MSGBOX_TITLE, "", True)
            frm.SetDocument(XlsxReport1.GetDocument(C_MSGBOX_TITLE))
            If chkPreview.Checked Then frm.ShowDialog(Me) Else frm.PrintDirect()
        End Using
    End Sub

    Protected Overrides Sub SubF11Syori()
        If PrintData() <> 0 Then Exit Sub
        Using frm As New FRM_COM01_Preview(C_MSGBOX_TITLE, gstrMyTmpDirNm & "\" & C_MSGBOX_TITLE & ".xlsx", "", True)
            frm.SetDocument(XlsxReport1.GetDocument(C_MSGBOX_TITLE))
            frm.ExcelOutDirect()
        End Using
    End Sub

    ''' <summary>一覧の見出しと行をテンプレートのデザインシートのデータ開始行から書く</summary>
    Private Function PrintData() As Integer
        If spdMain_Sheet1.RowCount = 0 Then
            MessageBox.Show("出力するデータがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If
        With XlsxReport1
            .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            .Report.Start(C_MSGBOX_TITLE)
            .Report.File()
            .Page.Start(m_Joken.DesignSheetNm, "1-9999")
            .Cell("**TITLE").Value = m_Joken.JokenNm
            For c As Integer = 0 To m_Cols.Count - 1
                .Pos(c, m_Joken.DataStartLine - 2, c, m_Joken.DataStartLine - 2).Value = spdMain_Sheet1.ColumnHeader.Cells(0, c).Text
                For i As Integer = 0 To spdMain_Sheet1.RowCount - 1
                    .Pos(c, m_Joken.DataStartLine - 1 + i, c, m_Joken.DataStartLine - 1 + i).Value = spdMain_Sheet1.Cells(i, c).Value
                Next
            Next
            .Page.End()
            .Report.End()
        End With
        Return 0
    End Function
End Class
