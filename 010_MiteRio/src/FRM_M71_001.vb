''' <summary>整備単価登録: 整備分類ごとの単価行を表示・登録(F5)・取消(F6)・削除(F9)する</summary>
Public Class FRM_M71_001
    ''' <summary>
    ''' This order must match the SELECT column order in ShowData, which fills cells by position.
    ''' Columns from TANKA on are numeric.
    ''' </summary>
    Private Enum enmCol As Integer
        SEIBI_NM
        HIN_CD
        SIRSK_CD
        TANKA
        GENTANKA
    End Enum
    ''' <summary>
    ''' This many blank rows are appended after the stored rows for new entries.
    ''' </summary>
    Private Const C_ADD_ROWS As Integer = 10

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        ' Save sends every update through m_clsSeibiTnk.
        m_clsSeibiTnk = New CLS_M71_SeibiTnk(gcnnMain)
    End Sub

    Private Sub FRM_M71_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim lst As New List(Of MstDef.gtypBnr), strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' If the category read fails, its message is shown but loading continues with whatever the
        ' list holds. ShowData then runs with nothing selected and leaves the grid empty.
        If New CLS_M72_SeibiBnr(gcnnMain).GetSeibiBnr(lst, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        For Each b As MstDef.gtypBnr In lst
            ' Items take the form "code name". BnrCd reads the code back as the text before the
            ' first space.
            cmbSeibiBnr.Items.Add(b.CD & " " & b.NM)
        Next
        ShowData()
    End Sub

    Private Function BnrCd() As String
        ' With nothing selected this returns an empty string, which every caller treats as no
        ' category. For example, "01 Engine" gives "01".
        Return If(cmbSeibiBnr.SelectedIndex < 0, "", Split(cmbSeibiBnr.Text, " ")(0))
    End Function

    ''' <summary>選んだ整備分類の単価行と空行を表示する</summary>
    Private Sub ShowData()
        Dim ds As New DataSet
        ' Clearing first means that no selection, or a failed query, leaves the grid empty.
        spd1_Sheet1.RowCount = 0
        If BnrCd() = "" Then Exit Sub
        If gcnnMain.ExecuteAdapterPrm("SELECT SEIBI_NM, HIN_CD, SIRSK_CD, TANKA, GENTANKA FROM M71_SEIBI_TANKA WHERE KAISYA_CD = @KAI AND SEIBI_BNR_CD = @CD ORDER BY LINE_NO",
                                      ds, "@KAI", gstrKaiCd, "@CD", BnrCd()) < 0 Then
            MessageBox.Show(gcnnMain.ErrorMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim dt As DataTable = ds.Tables(0)
        ' For example, 3 stored rows give a 13-row grid.
        spd1_Sheet1.RowCount = dt.Rows.Count + C_ADD_ROWS
        For r As Integer = 0 To dt.Rows.Count - 1
            For c As Integer = 0 To dt.Columns.Count - 1
                ' Columns from TANKA on are set as Decimal; the others are set as text.
                spd1_Sheet1.Cells(r, c).Value = If(c >= enmCol.TANKA, CDec(dt.Rows(r)(c)), dt.Rows(r)(c).ToString)
            Next
        Next
    End Sub

    Private Sub cmbSeibiBnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeibiBnr.SelectedIndexChanged
        ShowData()
    End Sub

    ''' <summary>整備名のある行を単価行として登録する</summary>
    Protected Overrides Sub SubF5Syori()
        Dim lst As New List(Of CLS_M71_SeibiTnk.gtypSeibiTnk)
        If BnrCd() = "" Then
            MessageBox.Show("整備分類を選択して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Every row with a non-blank name is taken, including filled blank rows. Rows with no name
        ' are dropped even if they hold prices.
        For r As Integer = 0 To spd1_Sheet1.RowCount - 1
            If Trim(spd1_Sheet1.Cells(r, enmCol.SEIBI_NM).Text) = "" Then Continue For
            Dim t As New CLS_M71_SeibiTnk.gtypSeibiTnk
            t.Initialize()
            t.SEIBI_NM = Trim(spd1_Sheet1.Cells(r, enmCol.SEIBI_NM).Text)
            t.HIN_CD = Trim(spd1_Sheet1.Cells(r, enmCol.HIN_CD).Text)
            t.SIRSK_CD = Trim(spd1_Sheet1.Cells(r, enmCol.SIRSK_CD).Text)
            ' Appending "0" lets an empty cell pass. For example, "12.5" becomes "12.50" and
            ' passes, while "abc" becomes "abc0" and fails. The first bad row stops the whole
            ' save.
            If Not IsNumeric(spd1_Sheet1.Cells(r, enmCol.TANKA).Text & "0") OrElse Not IsNumeric(spd1_Sheet1.Cells(r, enmCol.GENTANKA).Text & "0") Then
                MessageBox.Show((r + 1) & "行目の単価を数値で入力して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Val reads the leading number, so an empty cell gives 0.
            t.TANKA = CDec(Val(spd1_Sheet1.Cells(r, enmCol.TANKA).Text))
            t.GENTANKA = CDec(Val(spd1_Sheet1.Cells(r, enmCol.GENTANKA).Text))
            lst.Add(t)
        Next
        ' The grid reloads only after a successful save, so on failure the user's edits stay on
        ' screen.
        If Save(lst, "登録") Then ShowData()
    End Sub

    Protected Overrides Sub SubF6Syori()
        ' Reloading from the table discards any unsaved edits.
        ShowData()
    End Sub

    ''' <summary>選んだ整備分類の単価行をすべて削除する</summary>
    Protected Overrides Sub SubF9Syori()
        If BnrCd() = "" Then
            MessageBox.Show("整備分類を選択して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf MessageBox.Show("削除しますか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes AndAlso Save(New List(Of CLS_M71_SeibiTnk.gtypSeibiTnk), "削除") Then
            ShowData()
        End If
    End Sub

    Private Function Save(ByVal PI_List As List(Of CLS_M71_SeibiTnk.gtypSeibiTnk), ByVal PI_Syori As String) As Boolean
        Dim strMsg As String = ""
        ' The selected code, the list and True go to FncUpdate. Any nonzero result shows its
        ' message, and nothing is logged.
        If m_clsSeibiTnk.FncUpdate(BnrCd(), PI_List, True, strMsg) <> 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The operation log records the action name and category code only after a successful
        ' update.
        FK01.FK01_WriteOpeLog(PI_Syori, "整備分類: " & BnrCd())
        Return True
    End Function
End Class
