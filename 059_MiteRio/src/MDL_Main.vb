''' <summary>
''' Starts the menu program. It initializes through FK01 under program ID Menu, reads the login
''' user's name into m_InpManNm and runs frmSysMenu until it closes. Exceptions are turned into a
''' message that the Finally block shows. ReadPgHandle turns FK01_FncCheckHyojiPG's result for a
''' program ID into the 0, 15 or -255 codes that the menu's wait loops poll on.
''' </summary>
Module MDL_Main
    Public m_exePath__InsKaisya As String = ""
    Public m_InpManNm As String = ""
    Public m_VerChkFileNm As String = ""
    Public m_selfUserId As String = ""

    Sub Main()
        Dim strMsg As String = ""
        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            gstrPgID = "Menu"
            ' Exit Sub inside Try still runs Finally, so a message returned by a failed
            ' initialization is shown there.
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01.FK01_WriteOpeLog("起動", "")
            Dim ds As New DataSet
            If gcnnMain.ExecuteAdapterPrm("SELECT TAN_NM FROM M29_TANTO WHERE KAISYA_CD = @KAISYA_CD AND TAN_CD = @TAN_CD", ds,
                                          "@KAISYA_CD", gstrKaiCd, "@TAN_CD", gstrInpMan) = Com01Def.Com01Err.Ok Then
                m_InpManNm = Trim(CStr(ds.Tables(0).Rows(0)("TAN_NM")))
            End If
            Application.Run(New frmSysMenu)
            FK01.FK01_Finalize()
        Catch ex As Exception
            ' GetFrame(0) is taken inside Main, so the method named in the message is always Main.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>0: the program shows its window on this terminal (C14_ACTIVE_PG), 15: not yet, -255: error.</summary>
    Public Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Select Case FK01.FK01_FncCheckHyojiPG(Trim(PI_PgId), Nothing, PO_ErrMsg)
            Case FK01.FK01_Err.ERR_RECORDData
                Return 0
            Case 0
                Return 15
        End Select
        ' Every other result, including errors, becomes -255, which ends the callers' wait loops
        ' at once.
        Return -255
    End Function
End Module
