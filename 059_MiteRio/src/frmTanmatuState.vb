''' <summary>端末稼働状況表示: which terminal runs which program of the processing company (C14_ACTIVE_PG).</summary>
Public Class frmTanmatuState : Inherits frmMenuDlg
    ''' <summary>
    ''' Title shared by every message box this dialog shows.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "端末稼働状況表示"

    ''' <summary>
    ''' Its five columns are added in the constructor in the same order as the five strings each row
    ''' supplies in the Load handler, so the two must change together.
    ''' </summary>
    Private lvwState As New ListView

    Public Sub New()
        MyBase.New("端末稼働状況表示", 600, 300)
        lvwState.Name = "lvwState"
        lvwState.Bounds = New Rectangle(10, 10, 580, 240)
        lvwState.View = View.Details
        lvwState.FullRowSelect = True
        lvwState.GridLines = True
        lvwState.Columns.Add("端末", 80)
        lvwState.Columns.Add("端末名", 120)
        lvwState.Columns.Add("担当者", 120)
        lvwState.Columns.Add("プログラム", 180)
        lvwState.Columns.Add("状態", 60)
        Me.Controls.Add(lvwState)
    End Sub

    ''' <summary>
    ''' Lists every C14_ACTIVE_PG row for company gstrKaiCd, ordered by terminal and then program
    ''' id. The LEFT JOINs keep a row whose staff or program master row is missing; its name then
    ''' comes back as ''.
    ''' </summary>
    Private Sub frmTanmatuState_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT C14.TANID, C14.TAN_NM, C14.TAN_CD, ISNULL(M29.TAN_NM, '') AS TANTO_NM, C14.PG_ID, ISNULL(C12.PG_NM, '') AS PG_NM, C14.HWND " &
                                      "FROM C14_ACTIVE_PG AS C14 " &
                                      "LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = C14.KAISYA_CD AND M29.TAN_CD = C14.TAN_CD " &
                                      "LEFT JOIN C12_PROGRAM AS C12 ON C12.KAISYA_CD = C14.KAISYA_CD AND C12.PG_ID = C14.PG_ID " &
                                      "WHERE C14.KAISYA_CD = @KAISYA_CD ORDER BY C14.TANID, C14.PG_ID", ds, "@KAISYA_CD", gstrKaiCd) < 0 Then
            MessageBox.Show("端末稼働状況の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Code and name are joined with one space, so staff code 001 with no master name shows as
        ' "001 ".
        For Each dr As DataRow In ds.Tables(0).Rows
            ' A window handle of 0 means the program has been started but shows no window yet.
            lvwState.Items.Add(New ListViewItem(New String() {Trim(dr("TANID")), Trim(dr("TAN_NM")), Trim(dr("TAN_CD")) & " " & Trim(dr("TANTO_NM")),
                                                              Trim(dr("PG_ID")) & " " & Trim(dr("PG_NM")), If(CLng(dr("HWND")) = 0, "起動中", "表示中")}))
        Next
    End Sub
End Class
