''' <summary>整備売上伝票の参照: 整備売上Noを一覧から選ぶ</summary>
Public Module FK03SEU
    Public Enum genmFK03SeuInitialCond_LogData
        OutOfUse = 0
        Include = 1
    End Enum

    ''' <summary>
    ''' One 整備売上 header row; LOG_FL is 0 for current rows and 3 for the logged rows that are added
    ''' when the log is included.
    ''' </summary>
    Public Structure gtypFK03Seu
        Public SEIBIURI_NO As String
        Public SEIBIURI_DATA_NO, LOG_FL As Integer
        Public URI_YMD, KENSYU_NO, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, GENBA_NM1, GENBA_NM2, TAN_RM As String
    End Structure

    Private Const C_SQL As String = "SELECT H.*, ISNULL(K.KENSYU_NO, '') AS KENSYU_NO, ISNULL(K.TOKSK_CD, '') AS TOKSK_CD, ISNULL(T.TOKSK_NM1, '') AS TOKSK_NM1, ISNULL(T.TOKSK_NM2, '') AS TOKSK_NM2," &
        " ISNULL(K.GENBA_CD, '') AS GENBA_CD, ISNULL(G.GENBA_NM1, '') AS GENBA_NM1, ISNULL(G.GENBA_NM2, '') AS GENBA_NM2, ISNULL(M.TAN_RM, '') AS TAN_RM FROM" &
        " (SELECT KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, URI_YMD, TAN_CD, KENSYU_DATA_NO, 0 AS LOG_FL FROM D57_SEIBIURI_HD WHERE KAISYA_CD = @KAI" &
        " UNION SELECT KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, URI_YMD, TAN_CD, KENSYU_DATA_NO, LOG_FL FROM DR57_SEIBIURI_HD_LOG WHERE KAISYA_CD = @KAI AND LOG_FL = 3 AND @LOG = 1) H" &
        " LEFT JOIN D53_KENSYU_HD K ON K.KAISYA_CD = H.KAISYA_CD AND K.KENSYU_DATA_NO = H.KENSYU_DATA_NO LEFT JOIN M32_TOKSK T ON T.KAISYA_CD = H.KAISYA_CD AND T.TOKSK_CD = K.TOKSK_CD" &
        " LEFT JOIN M33_GENBA G ON G.KAISYA_CD = H.KAISYA_CD AND G.TOKSK_CD = K.TOKSK_CD AND G.GENBA_CD = K.GENBA_CD LEFT JOIN M29_TANTO M ON M.KAISYA_CD = H.KAISYA_CD AND M.TAN_CD = H.TAN_CD"

    ''' <summary>整備売上No(削除済みの履歴を含む)の伝票。0:該当あり 15:該当なし -255:異常</summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_No As String, ByRef PO_Lst As List(Of gtypFK03Seu), ByRef PO_ErrMsg As String) As Integer
        ' Passes 1 for @LOG, so rows from the log table are included; the rows found for the
        ' number are ordered by SEIBIURI_DATA_NO.
        Return Find(C_SQL & " WHERE H.SEIBIURI_NO = @NO ORDER BY H.SEIBIURI_DATA_NO", 1, PO_Lst, PO_ErrMsg, "@NO", PI_No)
    End Function

    ''' <summary>
    ''' Runs the query and maps each row into the list in query order. It returns 0, returns 15 when
    ''' there are no rows, or returns -255 with the connection's error message.
    ''' </summary>
    Private Function Find(ByVal PI_Sql As String, ByVal PI_Log As Integer, ByRef PO_Lst As List(Of gtypFK03Seu), ByRef PO_ErrMsg As String, ParamArray PI_Prm() As Object) As Integer
        Dim ds As New DataSet
        PO_Lst.Clear()
        ' @KAI and @LOG come before the caller's name/value pairs in one flat array, e.g. {"@KAI",
        ' company, "@LOG", 1, "@NO", number}.
        If gcnnMain.ExecuteAdapterPrm(PI_Sql, ds, New Object() {"@KAI", gstrKaiCd, "@LOG", PI_Log}.Concat(PI_Prm).ToArray()) < 0 Then
            PO_ErrMsg = gcnnMain.ErrorMessage
            Return -255
        End If
        For Each r As DataRow In ds.Tables(0).Rows
            PO_Lst.Add(New gtypFK03Seu With {.SEIBIURI_NO = r("SEIBIURI_NO").ToString, .SEIBIURI_DATA_NO = CInt(r("SEIBIURI_DATA_NO")), .LOG_FL = CInt(r("LOG_FL")),
                       .URI_YMD = r("URI_YMD").ToString, .KENSYU_NO = r("KENSYU_NO").ToString, .TOKSK_CD = r("TOKSK_CD").ToString, .TOKSK_NM1 = r("TOKSK_NM1").ToString,
                       .TOKSK_NM2 = r("TOKSK_NM2").ToString, .GENBA_CD = r("GENBA_CD").ToString, .GENBA_NM1 = r("GENBA_NM1").ToString, .GENBA_NM2 = r("GENBA_NM2").ToString, .TAN_RM = r("TAN_RM").ToString})
        Next
        Return If(PO_Lst.Count > 0, 0, 15)
    End Function

    ''' <summary>0:選択あり 100:選択なし -255:異常</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Seu), ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean, ByVal PI_InitialCond_LogData As genmFK03SeuInitialCond_LogData) As Integer
        Dim all As New List(Of gtypFK03Seu), msg As String = ""
        ' The enum value is passed as @LOG, so OutOfUse (0) lists current headers only and Include
        ' (1) adds the logged ones. On -255, PO_SelLst is returned without being cleared.
        If Find(C_SQL & " ORDER BY H.SEIBIURI_NO DESC", PI_InitialCond_LogData, all, msg) < 0 Then Return -255
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As gtypFK03Seu In all
            ' Each entry shows the number, the sales date and the first customer name, separated
            ' by two spaces.
            lst.Items.Add(r.SEIBIURI_NO & "  " & r.URI_YMD & "  " & r.TOKSK_NM1)
        Next
        PO_SelLst.Clear()
        Using frm As New Form With {.Text = "整備売上参照", .StartPosition = FormStartPosition.CenterParent}
            frm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
            AddHandler lst.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
            ' List entries were added in the order of all, so the selected index picks the
            ' matching structure.
            If frm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lst.SelectedIndex >= 0 Then PO_SelLst.Add(all(lst.SelectedIndex))
        End Using
        Return If(PO_SelLst.Count > 0, 0, 100)
    End Function
End Module
