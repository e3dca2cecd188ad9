''' <summary>
''' Starts the program and supplies GetData, which reads the log rows for one code into a DataSet
''' with two tables. Main initializes, logs start-up, shows the form and finalizes, or else shows
''' the initialization message. GetData runs one query per table name and renames each result table
''' Main or Sub. RtnCodeConst holds GetData's 0 and -1 results.
''' </summary>
Module MDL_MR32_001
    Public Const C_MSGBOX_TITLE As String = "得意先履歴照会"
    Public Const C_PG_ID As String = "MR32"

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_MR32_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>"Main": the customer's new, before-update and delete log rows in order; "Sub": its after-update rows.</summary>
    Public Function GetData(ByVal PI_Cd As String, ByRef PO_Ds As DataSet, ByRef PO_Msg As String) As Integer
        PO_Ds = New DataSet
        ' The two passes differ only in the LOG_FL filter. Main takes rows whose LOG_FL is not 2,
        ' and Sub takes rows where it equals 2.
        For Each t As String In {"Main", "Sub"}
            Dim ds As New DataSet
            Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT L.*, ISNULL(T.TAN_NM, '') AS INP_NM, ISNULL(E.TAN_NM, '') AS EIG_TNT_NM, ISNULL(S.SIRSK_RM, '') AS SIRSK_RM FROM MR32_TOKSK_LOG L" &
                    " LEFT JOIN M29_TANTO T ON T.KAISYA_CD = L.KAISYA_CD AND T.TAN_CD = L.INPMAN LEFT JOIN M29_TANTO E ON E.KAISYA_CD = L.KAISYA_CD AND E.TAN_CD = L.EIG_TNT_CD" &
                    " LEFT JOIN M42_SIRSK S ON S.KAISYA_CD = L.KAISYA_CD AND S.SIRSK_CD = L.SOUSAI_SIRSK_CD WHERE L.KAISYA_CD = @KAISYA_CD AND L.TOKSK_CD = @CD AND " &
                    If(t = "Main", "L.LOG_FL <> 2", "L.LOG_FL = 2") & " ORDER BY L.MNT_YMD, L.CNTER", ds, "@KAISYA_CD", gstrKaiCd, "@CD", PI_Cd)
            ' Com01Err.Inv is accepted like Ok, so that result does not stop the read.
            If rc <> Com01Def.Com01Err.Ok AndAlso rc <> Com01Def.Com01Err.Inv Then
                PO_Msg = gcnnMain.ErrorMessage
                Return RtnCodeConst.STATUS_ERROR
            End If
            Dim dt As DataTable = ds.Tables(0)
            ' The table must be removed from the query DataSet before PO_Ds can take it, because a
            ' DataTable belongs to one DataSet at a time.
            ds.Tables.Remove(dt)
            dt.TableName = t
            PO_Ds.Tables.Add(dt)
        Next
        Return RtnCodeConst.STATUS_NORMAL
    End Function
End Module

Public Class RtnCodeConst
    Public Const STATUS_NORMAL As Integer = 0
    Public Const STATUS_ERROR As Integer = -1
End Class
