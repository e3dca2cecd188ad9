''' <summary>整備完了伝票の参照: 整備Noから伝票（削除済みの履歴を含む）を探す</summary>
Public Module SeibiLookup
    ''' <summary>
    ''' Include keeps log rows in ShowSansyo's list; any other value adds a filter so only rows with
    ''' LOG_FL = 0 are listed.
    ''' </summary>
    Public Enum genmFK03SebInitialCond_LogData
        OutOfUse = 0
        Include = 1
    End Enum

    ''' <summary>
    ''' Holds one row of C_SQL. LOG_FL is 0 for a current header and 3 for a row from the log table,
    ''' and KENSYU_NO, SOUKO_RM and TAN_RM are empty when the joined row is missing.
    ''' </summary>
    Public Structure gtypFK03Seibi
        Public SEIBI_DATA_NO As Integer
        Public SEIBI_NO As String
        Public KENSYU_NO As String
        Public LOG_FL As Integer
        Public SEIBI_YMD As String
        Public SOUKO_RM As String
        Public TAN_RM As String
        Public TEKI_NM As String
    End Structure

    ''' <summary>
    ''' Joins the company's current headers, given LOG_FL 0, with its log rows whose LOG_FL is 3.
    ''' Callers append WHERE and ORDER BY on alias H, and ISNULL turns unmatched joins into empty
    ''' strings.
    ''' </summary>
    Private Const C_SQL As String = "SELECT H.SEIBI_DATA_NO, H.SEIBI_NO, H.SEIBI_YMD, H.TEKI_NM, H.LOG_FL, ISNULL(K.KENSYU_NO, '') AS KENSYU_NO, ISNULL(S.SOUKO_RM, '') AS SOUKO_RM, ISNULL(T.TAN_RM, '') AS TAN_RM FROM" &
        " (SELECT KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, TEKI_NM, SOUKO_CD, TAN_CD, KENSYU_DATA_NO, 0 AS LOG_FL FROM D55_SEIBI_HD WHERE KAISYA_CD = @KAI" &
        " UNION SELECT KAISYA_CD, SEIBI_DATA_NO, SEIBI_NO, SEIBI_YMD, TEKI_NM, SOUKO_CD, TAN_CD, KENSYU_DATA_NO, LOG_FL FROM DR55_SEIBI_HD_LOG WHERE KAISYA_CD = @KAI AND LOG_FL = 3) H" &
        " LEFT JOIN D53_KENSYU_HD K ON K.KAISYA_CD = H.KAISYA_CD AND K.KENSYU_DATA_NO = H.KENSYU_DATA_NO LEFT JOIN M50_SOUKO S ON S.KAISYA_CD = H.KAISYA_CD AND S.SOUKO_CD = H.SOUKO_CD" &
        " LEFT JOIN M29_TANTO T ON T.KAISYA_CD = H.KAISYA_CD AND T.TAN_CD = H.TAN_CD"

    ''' <summary>0:該当あり 15:該当なし -255:異常</summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_SeibiNo As Integer, ByRef PO_Lst As List(Of gtypFK03Seibi), ByRef PO_ErrMsg As String) As Integer
        ' The number is sent as text, so 123 becomes "123". Current and log rows sharing that
        ' number both come back, ordered by SEIBI_DATA_NO.
        Return Find(C_SQL & " WHERE H.SEIBI_NO = @NO ORDER BY H.SEIBI_DATA_NO", PO_Lst, PO_ErrMsg, "@NO", CStr(PI_SeibiNo))
    End Function

    Private Function Find(ByVal PI_Sql As String, ByRef PO_Lst As List(Of gtypFK03Seibi), ByRef PO_ErrMsg As String, ParamArray PI_Prm() As Object) As Integer
        Dim ds As New DataSet
        ' The list is cleared first, so a failed query leaves the caller an empty list.
        PO_Lst.Clear()
        If gcnnMain.ExecuteAdapterPrm(PI_Sql, ds, New Object() {"@KAI", gstrKaiCd}.Concat(PI_Prm).ToArray()) < Com01Def.Com01Err.Ok Then
            PO_ErrMsg = gcnnMain.ErrorMessage
            Return -255
        End If
        ' CInt throws if SEIBI_DATA_NO or LOG_FL comes back null.
        For Each r As DataRow In ds.Tables(0).Rows
            PO_Lst.Add(New gtypFK03Seibi With {.SEIBI_DATA_NO = CInt(r("SEIBI_DATA_NO")), .SEIBI_NO = r("SEIBI_NO").ToString, .KENSYU_NO = r("KENSYU_NO").ToString,
                       .LOG_FL = CInt(r("LOG_FL")), .SEIBI_YMD = r("SEIBI_YMD").ToString, .SOUKO_RM = r("SOUKO_RM").ToString, .TAN_RM = r("TAN_RM").ToString, .TEKI_NM = r("TEKI_NM").ToString})
        Next
        ' 15 means the query worked but found no rows.
        Return If(PO_Lst.Count > 0, 0, 15)
    End Function

    ''' <summary>0:選択あり 100:選択なし -255:異常</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Seibi), ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean, ByVal PI_InitialCond_LogData As genmFK03SebInitialCond_LogData) As Integer
        Dim all As New List(Of gtypFK03Seibi), msg As String = ""
        ' Only -255 stops here, so a result of 15 still opens the dialog with an empty list,
        ' newest first.
        If Find(C_SQL & If(PI_InitialCond_LogData = genmFK03SebInitialCond_LogData.Include, "", " WHERE H.LOG_FL = 0") & " ORDER BY H.SEIBI_DATA_NO DESC", all, msg) < 0 Then Return -255
        ' Items are added in the same order as all, so SelectedIndex indexes all directly.
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As gtypFK03Seibi In all
            lst.Items.Add(r.SEIBI_NO & "  " & r.SEIBI_YMD & "  " & r.SOUKO_RM)
        Next
        PO_SelLst.Clear()
        Using frm As New Form With {.Text = "整備完了参照", .StartPosition = FormStartPosition.CenterParent}
            frm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
            AddHandler lst.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
            ' Only the single SelectedIndex row is copied, and OK with nothing selected adds
            ' nothing.
            If frm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lst.SelectedIndex >= 0 Then PO_SelLst.Add(all(lst.SelectedIndex))
        End Using
        ' Returns 100 when the dialog is cancelled or no row was chosen.
        Return If(PO_SelLst.Count > 0, 0, 100)
    End Function

    ''' <summary>参照画面は都度閉じるため、終了時に閉じるものはない</summary>
    Public Sub EndSansyo()
    End Sub
End Module
