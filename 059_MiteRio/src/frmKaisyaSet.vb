''' <summary>
''' 処理会社の切替: lists the companies of M02_KAISYA and makes the chosen one the menu's processing
''' company, with its names and the form caption read as FK01_Initialize reads them. The menu then
''' re-reads the running info and its program buttons, and starts its programs with that company's code.
''' </summary>
Public Class frmKaisyaSet : Inherits frmMenuDlg
    Private Const C_MSGBOX_TITLE As String = "処理会社の切替"
    Private Const C_ADMIN As String = "9999"

    Private WithEvents btnOk As New Button
    Private lstKaisya As New ListBox
    Private m_dtKaisya As DataTable

    Public Sub New()
        MyBase.New("処理会社の切替", 360, 300)
        LayOutKaisyaList("処理会社", lstKaisya, btnOk, "btnOk", "切替")
        Me.AcceptButton = btnOk
    End Sub

    Private Sub frmKaisyaSet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapter("SELECT KAISYA_CD, KAISYA_NM, KAISYA_RM FROM M02_KAISYA ORDER BY KAISYA_CD", ds) < 0 Then
            MessageBox.Show("会社マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        m_dtKaisya = ds.Tables(0)
        For Each dr As DataRow In m_dtKaisya.Rows
            lstKaisya.Items.Add(Trim(dr("KAISYA_CD")) & "　" & Trim(dr("KAISYA_NM")))
            If Trim(dr("KAISYA_CD")) = gstrKaiCd Then lstKaisya.SelectedIndex = lstKaisya.Items.Count - 1
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If lstKaisya.SelectedIndex < 0 Then Exit Sub
        Dim drKaisya As DataRow = m_dtKaisya.Rows(lstKaisya.SelectedIndex)
        Dim strKaiCd As String = Trim(drKaisya("KAISYA_CD"))

        ' The login user must be in that company's staff master, as at start-up; the administrator need not.
        Dim ds As New DataSet
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT TAN_NM FROM M29_TANTO WHERE KAISYA_CD = @KAISYA_CD AND TAN_CD = @TAN_CD", ds,
                                                               "@KAISYA_CD", strKaiCd, "@TAN_CD", gstrInpMan)
        If rc < 0 OrElse (rc <> Com01Def.Com01Err.Ok AndAlso gstrInpMan <> C_ADMIN) Then
            MessageBox.Show("担当者コード[" & gstrInpMan & "]が会社[" & strKaiCd & "]の担当者マスタにありません。" & vbCrLf & gcnnMain.ErrorMessage,
                            C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        gstrKaiCd = strKaiCd
        gstrKaiMei = Trim(drKaisya("KAISYA_NM"))
        gstrKaiRyk = Trim(drKaisya("KAISYA_RM"))
        MDL_Main.m_InpManNm = If(rc = Com01Def.Com01Err.Ok, Trim(ds.Tables(0).Rows(0)("TAN_NM")), "")
        gstrFormCaption = gstrKaiMei & "　" & MDL_Main.m_InpManNm
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
