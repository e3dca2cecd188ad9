''' <summary>見積・受注明細表など帳票入力画面の共通部分(条件選択・期間・集計・印刷・Excel出力)</summary>
Public MustInherit Class FRM_COM01_Report
    Inherits FRM_COM01_001
    ''' <summary>
    ''' Grid column c shows result column m_Cols(c). btnSearch_Click rebuilds it on each search and
    ''' PrintData walks it, so it must match spdMain_Sheet1's columns.
    ''' </summary>
    Private m_Cols As New List(Of String)
    Private m_Title, m_ExcelTemplateNm As String
    Private m_Syosai As Type

    ''' <summary>
    ''' The result is read late-bound. Hyoji_1 and Hyoji_2 must enumerate items with fieldNm and
    ''' JpnNm, and printing reads DesignSheetNm, JokenNm and DataStartLine.
    ''' </summary>
    Protected MustOverride Function Joken() As Object
    Protected MustOverride Function SetJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
    ''' <summary>
    ''' Returning 0 must leave at least one table in ds, since btnSearch_Click reads ds.Tables(0).
    ''' Any other value shows strMsg and stops the search.
    ''' </summary>
    Protected MustOverride Function Syukei(ByVal frmSyori As FRM_COM09_001, ByVal denYmdFr As String, ByVal denYmdTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer

    Protected Sub New(ByVal title As String, ByVal denYmdNm As String, ByVal syosai As Type, ByVal ParamArray jokenNm() As String)
        InitializeComponent()
        m_Title = title
        m_Syosai = syosai
        lblFrmTitle.Text = title
        lblDenYmd.Text = denYmdNm
        Me.Text = title
        ' For gstrPgID "A01" and gstrPgNm "明細表" this gives "FkHb_ListFmtA01_明細表.xlsx", which
        ' PrintData opens under gstrXlsDirNm.
        m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
        For Each s As String In jokenNm
            cboJoken.AddList(s, "")
        Next
        cboJoken.SelectedIndex = 0
    End Sub

    Private Sub FRM_COM01_Report_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub cboJoken_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJoken.SelectedIndexChanged
        Dim strMsg As String = ""
        ' Runs on each selection change. A nonzero result only shows the message, and the new
        ' selection stays.
        If SetJoken(cboJoken.Text, strMsg) <> 0 Then MessageBox.Show(strMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        ' The grid is cleared first, so a failed or refused search leaves it empty, and PrintData
        ' then refuses to print.
        spdMain_Sheet1.RowCount = 0
        ' The check runs only when both ends are filled and compares the trimmed text as strings,
        ' so it orders periods correctly only when both use one fixed-width digit format.
        If txtDenYmdFr.Text.Trim <> "" And txtDenYmdTo.Text.Trim <> "" And txtDenYmdFr.Text.Trim > txtDenYmdTo.Text.Trim Then
            Me.ActiveControl = txtDenYmdFr
            MessageBox.Show(lblDenYmd.Text & "の範囲指定が不正です", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim frmSyori As New FRM_COM09_001(Me, True, "データ取得中")
        Try
            If Syukei(frmSyori, txtDenYmdFr.Text.Trim, txtDenYmdTo.Text.Trim, ds, strMsg) <> 0 Then
                MessageBox.Show(strMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Finally
            ' Closes the progress form on success, on a nonzero result and on an exception alike.
            frmSyori.Close()
        End Try
        Dim dt As DataTable = ds.Tables(0)
        m_Cols.Clear()
        spdMain_Sheet1.ColumnCount = 0
        ' Hyoji_1 fields come before Hyoji_2 fields, and a field is kept only if the result has
        ' that column. The count grows by one each time, so m_Cols.Count - 1 is the new column.
        ' Display fields A, B and C against a result holding A and C give A then C.
        For Each h As IEnumerable In {Joken().Hyoji_1, Joken().Hyoji_2}
            For Each c As Object In h
                If dt.Columns.Contains(c.fieldNm) Then m_Cols.Add(c.fieldNm) : spdMain_Sheet1.ColumnCount = m_Cols.Count : spdMain_Sheet1.ColumnHeader.Cells(0, m_Cols.Count - 1).Text = c.JpnNm
            Next
        Next
        ' When no display field matched, every result column is shown with its own name as header.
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
        If dt.Rows.Count = 0 Then MessageBox.Show("集計結果は０件でした。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        ' On OK from the settings dialog the search reruns with the current period and condition.
        Using frm As Form = Activator.CreateInstance(m_Syosai)
            If frm.ShowDialog(Me) = DialogResult.OK Then btnSearch_Click(Nothing, Nothing)
        End Using
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' The report is output only when PrintData built it. F10 prints, or previews when
        ' chkPreview is checked.
        If PrintData() = 0 Then Output(Me, XlsxReport1, m_Title, False, chkPreview.Checked)
    End Sub

    Protected Overrides Sub SubF11Syori()
        If PrintData() = 0 Then Output(Me, XlsxReport1, m_Title, True, False)
    End Sub

    ''' <summary>作った帳票を、F10は印刷(プレビュー指定時は画面表示)、F11はExcelに出力する</summary>
    Public Shared Sub Output(ByVal owner As Form, ByVal rpt As AdvanceSoftware.VBReport7.Xlsx.XlsxReport, ByVal title As String, ByVal excel As Boolean, ByVal preview As Boolean)
        Using frm As New FRM_COM01_Preview(title, gstrMyTmpDirNm & "\" & title & If(excel, ".xlsx", ""), "", True)
            frm.SetDocument(rpt.GetDocument(title))
            ' Excel output takes precedence, and only then does the temp file name get .xlsx.
            ' Otherwise a preview shows the dialog, and anything else prints directly.
            If excel Then frm.ExcelOutDirect() Else If preview Then frm.ShowDialog(owner) Else frm.PrintDirect()
        End Using
    End Sub

    ''' <summary>一覧の見出しと行をテンプレートのデザインシートのデータ開始行から書く</summary>
    Private Function PrintData() As Integer
        ' With an empty grid no report is started, and -1 keeps both F10 and F11 from output.
        If spdMain_Sheet1.RowCount = 0 Then
            MessageBox.Show("出力するデータがありません", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If
        Dim jk As Object = Joken()
        With XlsxReport1
            .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            .Report.Start(m_Title)
            .Report.File()
            .Page.Start(jk.DesignSheetNm, "1-9999")
            .Cell("**TITLE").Value = jk.JokenNm
            For c As Integer = 0 To m_Cols.Count - 1
                ' With DataStartLine = 5 the header goes to row position 3 and data starts at 4.
                ' Values come from the grid, so the sheet matches the screen.
                .Pos(c, jk.DataStartLine - 2, c, jk.DataStartLine - 2).Value = spdMain_Sheet1.ColumnHeader.Cells(0, c).Text
                For i As Integer = 0 To spdMain_Sheet1.RowCount - 1
                    .Pos(c, jk.DataStartLine - 1 + i, c, jk.DataStartLine - 1 + i).Value = spdMain_Sheet1.Cells(i, c).Value
                Next
            Next
            .Page.End()
            .Report.End()
        End With
        Return 0
    End Function

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.cboJoken = New Ctl_GcColorCombo(Me.components)
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.txtDenYmdFr = New Ctl_GcColorText(Me.components)
        Me.txtDenYmdTo = New Ctl_GcColorText(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboJoken, Me.lblDenYmd, Me.txtDenYmdFr, Me.txtDenYmdTo, Me.chkPreview, Me.btnSearch, Me.btnSyosai})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 64)
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.Location = New System.Drawing.Point(12, 8)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(300, 19)
        Me.lblDenYmd.Location = New System.Drawing.Point(12, 36)
        Me.lblDenYmd.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmdFr.Location = New System.Drawing.Point(105, 34)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmdTo.Location = New System.Drawing.Point(205, 34)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.Size = New System.Drawing.Size(90, 19)
        Me.chkPreview.Checked = True
        Me.chkPreview.Location = New System.Drawing.Point(330, 36)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(100, 17)
        Me.chkPreview.Text = "プレビュー"
        Me.btnSearch.Location = New System.Drawing.Point(560, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.Text = "集計"
        Me.btnSyosai.Location = New System.Drawing.Point(670, 8)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.Text = "詳細設定"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.RowCount = 0
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = Me.GetType.Name
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorText
    Friend WithEvents txtDenYmdTo As Ctl_GcColorText
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' Filled by PrintData and handed to Output for printing, preview or Excel.
    ''' </summary>
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
End Class
