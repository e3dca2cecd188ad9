' Starts the opening-stock registration program so that only one copy can run. A named mutex
' blocks a second copy, shared initialisation runs, the main form runs in the message loop, and
' then finalisation runs. Any error message gathered in strMsg is shown once in the Finally block,
' which also releases the mutex, but only if this process acquired it.
Option Explicit On

Module MDL_F02_Main
    ''' <summary>画面ID</summary>
    Public Const C_PG_ID As String = "F02"

    Public Const C_MSGBOX_TITLE As String = "開始在庫登録"

    ''' <summary>排他制御用のインスタンス</summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' Search conditions shared with StockDataAccess, which reads them through With m_Joken when it
    ''' builds the stock query.
    ''' </summary>
    Public m_Joken As StockDataAccess.Joken

    Public Sub Main()
        Dim strMsg As String = ""

        Dim strExeName As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            ' Backslashes are removed from the full exe path because mutex names reject them, so
            ' copies started from different folders use different names.
            strExeName = Microsoft.VisualBasic.Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, strExeName)
            If m_mutex.WaitOne(0, False) = False Then
                '二重起動の上、終了
                blnMutex = False
                Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Windows.Forms.Application.Exit()
                Exit Sub
            Else
                blnMutex = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            If FK01_Initialize(True, strMsg) <> 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            Dim frmF02 As New FRM_F02_001()
            ' A form whose DialogResult is already Abort right after construction is disposed
            ' instead of run.
            If frmF02.DialogResult <> Windows.Forms.DialogResult.Abort Then
                Windows.Forms.Application.Run(frmF02)
            Else
                frmF02.Dispose()
            End If

            FK01_Finalize()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            If blnMutex Then
                '二重起動防止クラスの始末
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


End Module
