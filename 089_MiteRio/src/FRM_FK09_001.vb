''' <summary>マスタリスト出力の項目・ファイル指定ダイアログ</summary>
Public Class FRM_FK09_001

    ''' <summary>
    ''' Filled by the caller before the form loads, and read back after OK. Load lists each entry
    ''' under its JpnColNm, so the list position of an item equals its index in m_List.
    ''' </summary>
    Public m_List As New List(Of MstDef.gtypMstListKoumoku)
    ''' <summary>
    ''' Rebuilt on each successful OK from the checked items, in list order. The caller reads it
    ''' together with the other public fields below.
    ''' </summary>
    Public m_SelCol As New List(Of MstDef.gtypMstListKoumoku)
    Public m_FileName As String = ""
    Public m_ColTitle As Boolean = True
    Public m_Kugiri As String = ","
    Public m_Kakomi As String = """"
    Private m_Type As MstDef.defMstOutListType

    Public Sub New(ByVal PI_Type As MstDef.defMstOutListType, ByVal PI_Nm As String)
        InitializeComponent()
        m_Type = PI_Type
        ' The caption gets a suffix by output type. For example, PI_Nm "得意先" with Excel gives "得意先
        ' Excel出力".
        Text = PI_Nm & If(PI_Type = MstDef.defMstOutListType.Excel, " Excel出力", " テキスト出力")
        ' The default path is the user's temp folder, or the system temp path when
        ' FK01.gstrMyTmpDirNm is empty, plus PI_Nm and an extension. Excel gives .xlsx and Text
        ' gives .txt.
        txtFileName.Text = IO.Path.Combine(If(FK01.gstrMyTmpDirNm <> "", FK01.gstrMyTmpDirNm, IO.Path.GetTempPath), PI_Nm & If(PI_Type = MstDef.defMstOutListType.Excel, ".xlsx", ".txt"))
        ' The delimiter and quoting options matter only for text output, so Excel output disables
        ' them.
        grpText.Enabled = PI_Type = MstDef.defMstOutListType.Text
    End Sub

    Private Sub FRM_FK09_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each k As MstDef.gtypMstListKoumoku In m_List
            ' Every column starts checked.
            lstCol.Items.Add(k.JpnColNm, True)
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If txtFileName.Text.Trim = "" Then
            MessageBox.Show("出力ファイル名を入力して下さい", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        End If
        If lstCol.CheckedIndices.Count = 0 Then
            MessageBox.Show("出力する項目を選択して下さい", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        End If
        m_SelCol.Clear()
        ' The checked indices are positions in lstCol. Because Load added items in m_List order,
        ' the same index picks the matching column.
        For Each i As Integer In lstCol.CheckedIndices
            Dim k As MstDef.gtypMstListKoumoku = m_List(i)
            k.checked = True
            m_SelCol.Add(k)
        Next
        m_FileName = txtFileName.Text.Trim
        m_ColTitle = chkColTitle.Checked
        ' The separator is a tab when rdoTab is selected, otherwise a comma. The quote character
        ' is a double quote when chkKakomi is checked, otherwise empty.
        m_Kugiri = If(rdoTab.Checked, vbTab, ",")
        m_Kakomi = If(chkKakomi.Checked, """", "")
        ' Setting DialogResult closes the modal dialog. The validation branches above exit without
        ' setting it, so the dialog stays open.
        DialogResult = DialogResult.OK
    End Sub

End Class
