''' <summary>期間を入れて集計し、結果の列をそのまま一覧に出す画面の共通部分(仕入先元帳・買掛残高一覧表)</summary>
Public MustInherit Class FRM_COM01_Kikan
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Must return 0 on success with the result in ds.Tables(0). Any other return shows strMsg and
    ''' leaves the list empty.
    ''' </summary>
    Protected MustOverride Function Syukei(ByVal kikanFr As String, ByVal kikanTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer

    Private Sub FRM_COM01_Kikan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A negative return from FK01_UpdateActivePG only shows the message; the form still loads.
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Protected Sub New(ByVal title As String)
        InitializeComponent()
        lblFrmTitle.Text = title
        Me.Text = title
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        ' This only checks that neither bound is blank and passes the trimmed text on unchanged;
        ' any date checks are up to Syukei.
        If txtKikanFr.Text.Trim = "" OrElse txtKikanTo.Text.Trim = "" Then
            Me.ActiveControl = txtKikanFr
            MessageBox.Show("期間を入力してください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The list is cleared before Syukei runs, so a failed run leaves an empty list rather than
        ' the previous result.
        spdMain_Sheet1.RowCount = 0
        If Syukei(txtKikanFr.Text.Trim, txtKikanTo.Text.Trim, ds, strMsg) <> 0 Then
            MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim dt As DataTable = ds.Tables(0)
        ' The columns are rebuilt on every search from the result table: each header takes the
        ' column name, and cells are copied raw by position.
        spdMain_Sheet1.ColumnCount = dt.Columns.Count
        spdMain_Sheet1.RowCount = dt.Rows.Count
        For c As Integer = 0 To dt.Columns.Count - 1
            spdMain_Sheet1.ColumnHeader.Cells(0, c).Text = dt.Columns(c).ColumnName
            For i As Integer = 0 To dt.Rows.Count - 1
                spdMain_Sheet1.Cells(i, c).Value = dt.Rows(i)(c)
            Next
        Next
        ' With zero rows, the headers are still set before the message appears.
        If dt.Rows.Count = 0 Then MessageBox.Show("該当データがありません", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.txtKikanFr = New Ctl_GcColorText(Me.components)
        Me.txtKikanTo = New Ctl_GcColorText(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKikan, Me.txtKikanFr, Me.txtKikanTo, Me.btnSearch})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 44)
        Me.lblKikan.Location = New System.Drawing.Point(12, 12)
        Me.lblKikan.Size = New System.Drawing.Size(90, 19)
        Me.lblKikan.Text = "期間"
        Me.txtKikanFr.Location = New System.Drawing.Point(105, 10)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.Size = New System.Drawing.Size(90, 19)
        Me.txtKikanTo.Location = New System.Drawing.Point(205, 10)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.Size = New System.Drawing.Size(90, 19)
        Me.btnSearch.Location = New System.Drawing.Point(560, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.Text = "集計"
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
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As Ctl_GcColorText
    Friend WithEvents txtKikanTo As Ctl_GcColorText
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
