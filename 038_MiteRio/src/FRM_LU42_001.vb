''' <summary>
''' Aggregation screen. The search button validates the inputs into m_joken and m_tyohyoList through
''' SetJoken, fetches data with GetData_Cross or GetData_Gokei, and reshapes it with SetCross or
''' SetGokei into the caption list m_Head and the row list m_Rows. The grid shows those two lists.
''' The F10 and F11 handlers print the same lists through PrintData into the xlsx template, so
''' printing depends on an earlier search that produced rows.
''' </summary>
Public Class FRM_LU42_001
    ''' <summary>
    ''' Every row in m_Rows has one value per caption in m_Head; both are rebuilt on each search.
    ''' </summary>
    Private m_Head As New List(Of String)
    Private m_Rows As New List(Of Object())

    Private Sub FRM_LU42_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        ' All four combos list every SyukeiItem row by its first column, with the row index as
        ' value; index 0 is the choice SetJoken and SetGokei treat as unused.
        For Each cbo As Ctl_GcColorCombo In {cboSyukei1, cboSyukei2, cboSyukei3, cboSyukei4}
            For i As Integer = 0 To SyukeiItem.GetUpperBound(0)
                cbo.AddList(SyukeiItem(i, 0), i)
            Next
            cbo.SelectedIndex = 0
        Next
        clbOutput.Items.AddRange(OutputItemNm)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = SetJoken()
        Dim ds As New DataSet
        ' Results are cleared before validation, so a failed search leaves nothing for PrintData
        ' to output.
        spdMain_Sheet1.RowCount = 0
        m_Rows.Clear()
        If strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The progress form is closed in Finally even when fetching fails or throws.
        m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中")
        Try
            If If(m_tyohyoList(0) = TyohyoSyurui.Cross, GetData_Cross(ds, strMsg), GetData_Gokei(ds, strMsg)) <> 0 Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Finally
            m_frmSyori.Close()
            m_frmSyori = Nothing
        End Try
        If m_tyohyoList(0) = TyohyoSyurui.Cross Then SetCross(ds) Else SetGokei(ds.Tables(0))
        If m_Rows.Count = 0 Then
            MessageBox.Show("集計結果は０件でした。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        spdMain_Sheet1.ColumnCount = m_Head.Count
        spdMain_Sheet1.RowCount = m_Rows.Count
        For c As Integer = 0 To m_Head.Count - 1
            spdMain_Sheet1.ColumnHeader.Cells(0, c).Text = m_Head(c)
            For i As Integer = 0 To m_Rows.Count - 1
                spdMain_Sheet1.Cells(i, c).Value = m_Rows(i)(c)
            Next
        Next
    End Sub

    ''' <summary>画面の条件を m_joken に移す。誤りはそのメッセージを返す</summary>
    Private Function SetJoken() As String
        Dim cbo() As Ctl_GcColorCombo = {cboSyukei1, cboSyukei2, cboSyukei3, cboSyukei4}
        ' The dates are compared as trimmed text, so the check holds only when both use the same
        ' fixed-width format.
        If txtDenYmdFr.Text.Trim <> "" And txtDenYmdTo.Text.Trim <> "" And txtDenYmdFr.Text.Trim > txtDenYmdTo.Text.Trim Then Return "伝票日付の範囲指定が不正です"
        If cbo(0).SelectedIndex <= 0 Then Return "集計項目1を指定してください"
        If radCross.Checked And cbo(1).SelectedIndex <= 0 Then Return "クロス集計表は集計項目2を指定してください"
        If clbOutput.CheckedItems.Count = 0 Then Return "出力項目を指定してください"
        m_tyohyoList.Clear()
        m_tyohyoList.Add(If(radCross.Checked, TyohyoSyurui.Cross, TyohyoSyurui.Gokei))
        With m_joken
            .TaisyoDen = If(radJyu.Checked, enmDenpyo.Jyu, enmDenpyo.Uri)
            .DenYmdFr = txtDenYmdFr.Text.Trim
            .DenYmdTo = txtDenYmdTo.Text.Trim
            ' Syukei keeps each combo's index, with -1 clamped to 0; SortItem names only used
            ' items, so items 1 and 3 give {'SYUKEI_CD1', '', 'SYUKEI_CD3', ''}.
            .Syukei = cbo.Select(Function(c) Math.Max(c.SelectedIndex, 0)).ToArray
            .SyukeiCdFmt = cbo.Select(Function(c) If(c.Text = "年月", enmCdFormat.Ym, If(c.Text = "年月日", enmCdFormat.Ymd, enmCdFormat.Cd))).ToArray
            .SortItem = cbo.Select(Function(c, i) If(c.SelectedIndex > 0, "SYUKEI_CD" & (i + 1), "")).ToArray
            .SortType = {"ASC", "ASC", "ASC", "ASC"}
            .GokeiOn = {chkSyokei.Checked, chkSyokei.Checked, chkSyokei.Checked}
            .OutputItem = clbOutput.CheckedItems.Cast(Of String).ToList
            .ArariRituNm = If(.OutputItem.Contains("粗利率"), "粗利率", "")
            .AvgTnkNm = If(.OutputItem.Contains("平均単価"), "平均単価", "")
            .Rental = chkRental.Checked
            .SaleOther = chkSaleOther.Checked
            .ZanAri = chkZanAri.Checked
        End With
        Return ""
    End Function

    ''' <summary>合計表：使う集計項目のコードと名称、出力項目</summary>
    Private Sub SetGokei(ByVal dt As DataTable)
        Dim cols As New List(Of String)
        m_Head.Clear()
        For i As Integer = 0 To 3
            ' Each used item adds a code column and a name column; two used items with output
            ' items A and B give six columns, in that order.
            If m_joken.Syukei(i) = 0 Then Continue For
            cols.AddRange({"SYUKEI_CD" & (i + 1), "SYUKEI_NM" & (i + 1)})
            m_Head.AddRange({SyukeiItem(m_joken.Syukei(i), 0), SyukeiItem(m_joken.Syukei(i), 0) & "名"})
        Next
        cols.AddRange(m_joken.OutputItem)
        m_Head.AddRange(m_joken.OutputItem)
        ' Values are looked up by column name, so every name in cols must exist in the fetched
        ' table.
        m_Rows = dt.Rows.Cast(Of DataRow).Select(Function(r) cols.Select(Function(c) r(c)).ToArray).ToList
    End Sub

    ''' <summary>クロス集計表：行は集計項目1、列は集計項目2ごとと合計の出力項目、最後の行は合計</summary>
    Private Sub SetCross(ByVal ds As DataSet)
        Dim t2 As DataTable = ds.Tables(C_KEI_TBL_SYUKEI2)
        Dim n As Integer = m_joken.OutputItem.Count
        ' The order of cd2 fixes the column blocks: with n = 2 output items and three codes,
        ' blocks start at 2, 4 and 6 and the row total at 8, giving 10 columns.
        Dim cd2 As List(Of String) = t2.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("SYUKEI_CD2"))).ToList
        m_Head = New List(Of String) From {SyukeiItem(m_joken.Syukei(0), 0), SyukeiItem(m_joken.Syukei(0), 0) & "名"}
        For Each r2 As DataRow In t2.Rows
            m_Head.AddRange(m_joken.OutputItem.Select(Function(s) Trim(r2("SYUKEI_CD2") & " " & r2("SYUKEI_NM2")) & " " & s))
        Next
        m_Head.AddRange(m_joken.OutputItem.Select(Function(s) "合計 " & s))
        m_Rows = New List(Of Object())
        For Each r1 As DataRow In ds.Tables(C_KEI_TBL_SYUKEI1).Rows
            Dim row(m_Head.Count - 1) As Object
            row(0) = r1("SYUKEI_CD1") : row(1) = r1("SYUKEI_NM1")
            For Each m As DataRow In ds.Tables(C_KEI_TBL_MEISAI).Rows
                ' A detail cell is filled only when its first code matches this row and its second
                ' code is in cd2; unmatched blocks stay Nothing.
                If CStr(m("SYUKEI_CD1")) = CStr(r1("SYUKEI_CD1")) AndAlso cd2.Contains(CStr(m("SYUKEI_CD2"))) Then SetCrossCells(row, 2 + cd2.IndexOf(CStr(m("SYUKEI_CD2"))) * n, m)
            Next
            SetCrossCells(row, 2 + cd2.Count * n, r1)
            m_Rows.Add(row)
        Next
        If m_Rows.Count = 0 Then Exit Sub
        Dim total(m_Head.Count - 1) As Object
        ' The total row's label goes in column 1 with column 0 left empty. Each block takes the
        ' SYUKEI2 row in the same position as in cd2, and the grand total takes the first row of
        ' the C_KEI_TBL_KAISYA table.
        total(1) = "合計"
        For j As Integer = 0 To cd2.Count - 1
            SetCrossCells(total, 2 + j * n, t2.Rows(j))
        Next
        SetCrossCells(total, 2 + cd2.Count * n, ds.Tables(C_KEI_TBL_KAISYA).Rows(0))
        m_Rows.Add(total)
    End Sub

    Private Sub SetCrossCells(ByVal PO_Row() As Object, ByVal PI_Col As Integer, ByVal PI_dr As DataRow)
        For k As Integer = 0 To m_joken.OutputItem.Count - 1
            ' Output item names double as column names of the source row.
            PO_Row(PI_Col + k) = PI_dr(m_joken.OutputItem(k))
        Next
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' F10 and F11 output only after PrintData returns 0; they differ only in the two flags
        ' passed to FRM_COM01_Report.Output.
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_MSGBOX_TITLE, False, chkPreview.Checked)
    End Sub

    Protected Overrides Sub SubF11Syori()
        If PrintData() = 0 Then FRM_COM01_Report.Output(Me, XlsxReport1, C_MSGBOX_TITLE, True, False)
    End Sub

    ''' <summary>表題と期間、3行目に見出し、4行目から行を書く</summary>
    Private Function PrintData() As Integer
        If m_Rows.Count = 0 Then
            MessageBox.Show("出力するデータがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If
        With XlsxReport1
            ' The template name is built from the directory setting, C_PG_ID and C_MSGBOX_TITLE.
            .FileName = gstrXlsDirNm & "\FkHb_ListFmt" & C_PG_ID & "_" & C_MSGBOX_TITLE & ".xlsx"
            .Report.Start(C_MSGBOX_TITLE)
            .Report.File()
            .Page.Start(C_MSGBOX_TITLE, "1-9999")
            .Cell("**TITLE").Value = C_MSGBOX_TITLE & "(" & If(m_tyohyoList(0) = TyohyoSyurui.Cross, radCross.Text, radGokei.Text) & ")"
            .Cell("**KIKAN").Value = "伝票日付 : " & Com06_DayFmt(m_joken.DenYmdFr) & "～" & Com06_DayFmt(m_joken.DenYmdTo)
            For c As Integer = 0 To m_Head.Count - 1
                .Pos(c, 2, c, 2).Value = m_Head(c)
                For i As Integer = 0 To m_Rows.Count - 1
                    .Pos(c, 3 + i, c, 3 + i).Value = m_Rows(i)(c)
                Next
            Next
            .Page.End()
            .Report.End()
        End With
        Return 0
    End Function
End Class
