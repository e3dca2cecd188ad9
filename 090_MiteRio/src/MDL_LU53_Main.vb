' Starts the sales breakdown program as a single instance. A named mutex is tried without waiting,
' and only the instance that gets it initializes FK01, logs the start, runs SalesBreakdownForm and
' finalizes. The mutex is released in Finally only when this instance took it.
Imports System.Reflection
Imports System.Threading
Module MDL_LU53_Main
    '共通定数
    Public Const C_MSGBOX_TITLE As String = "売上内訳表"  'アラート表示のタイトル
    Public Const C_PG_ID As String = "LU53"                 'ProgramID

    Private m_mutex As Mutex                'オブジェクト

    Public m_Joken As MDL_LU53_001.Joken

    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Dim strMutex As String
        Dim bolNewMutex As Boolean = False
        Try

            bolNewMutex = False
            ' The name comes from the executable path with backslashes removed, since a backslash
            ' in a mutex name is reserved for namespace prefixes. This allows one instance per
            ' install path.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strMutex)

            If Not m_mutex.WaitOne(0, False) Then
                bolNewMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                bolNewMutex = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID
                ' On failure, Finally still shows strMsg and releases the mutex, but FK01_Finalize
                ' is skipped.
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then
                    Exit Sub
                End If
                FK01.FK01_WriteOpeLog("起動", "")
                Using frm As New SalesBreakdownForm
                    ' The form can set Abort while it is constructed, which stops it before
                    ' Application.Run.
                    If frm.DialogResult <> DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using
                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            Dim tmpSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & tmpSt.GetMethod.ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bolNewMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
