''' <summary>
''' Writes the DataTable in m_FK31_dt to a Shift_JIS CSV file. The default file name goes under
''' gstrMyTmpDirNm and depends on the target kind.
''' </summary>
Public Class FRM_FK31_001

    Public Enum genmFK31_target
        Nouhin
        Seiqsyo
    End Enum

    ''' <summary>
    ''' The caller must set this before OK is clicked.
    ''' </summary>
    Public m_FK31_dt As DataTable
    Public m_FK31_SimeYmd As String = ""

    Public Sub New(ByVal PI_Target As genmFK31_target)
        InitializeComponent()
        txtFileNm.Text = IO.Path.Combine(gstrMyTmpDirNm, If(PI_Target = genmFK31_target.Nouhin, "納品請求書", "請求書") & ".csv")
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Every field is quoted and inner quotes are doubled, so a"b is written as "a""b". DBNull
        ' becomes an empty quoted field.
        Dim q As Func(Of Object, String) = Function(v) """" & CStr(If(IsDBNull(v), "", v)).Replace("""", """""") & """"
        ' The header line is built from the column names, quoted the same way.
        Dim lines As New List(Of String) From {String.Join(",", m_FK31_dt.Columns.Cast(Of DataColumn).Select(Function(c) q(c.ColumnName)))}
        lines.AddRange(m_FK31_dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray.Select(q))))
        IO.File.WriteAllLines(txtFileNm.Text, lines, System.Text.Encoding.GetEncoding("shift_jis"))
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
