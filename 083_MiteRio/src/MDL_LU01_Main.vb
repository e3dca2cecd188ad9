' Entry point and shared state for the sales detail report program. Main blocks a second instance
' with a named mutex, starts the shared FK01 environment, logs startup and runs the main form. In
' every case it then shows any pending message, finalizes FK01 and releases the mutex if it was
' taken. The module also holds the report and sheet names, page layout constants, the current and
' default condition settings used elsewhere, and a structure for one setting record.
Option Strict Off
Option Explicit On

Imports VBReport.Document
Imports System.Threading
Imports FarPoint.Win.Spread

Module MDL_LU01_Main

    Public Const C_MSGBOX_TITLE As String = "売上明細表"
    Public Const C_PG_ID As String = "LU01"
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "得意先別売上明細表"
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別売上明細表"
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別売上明細表"
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "現場別売上明細表　(２行形式)"
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "売上合計表"
    Public Const C_DEFAULT_JOKEN_GOKEI_ZEI As String = "売上合計表(消費税集計)"
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "得意先別売上明細表１"
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別売上明細表１"
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別売上明細表１"
    Public Const C_XLS_SHEET_NM_TOK_2 As String = "現場別売上明細表２"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "売上合計表"
    Public Const C_XLS_SHEET_NM_GOKEI_NUKI As String = "売上合計表(消費税集計)"

    Public Const C_USER_JOKEN_MAX As Integer = 20

    ''' <summary>
    ''' The file name starts with a backslash so it can be appended directly to a folder path.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Public Const HOSYO_SEIQ_FL_SYUKKOJI = "出庫時"
    Public Const HOSYO_SEIQ_FL_NYUKOJI = "入庫時"
    Public Const HOSYO_SEIQ_FL_MUKOU = "無効"

    ''' <summary>   伝票表明細行数　２行形式 </summary>
    Public Const MC_DSN_HYO_START_ROW As Integer = 8
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60

    ''' <summary>   伝票表明細行数　２行形式 </summary>
    Public Const MC_DSN_GOU_START_ROW As Integer = 8
    Public Const MC_DSN_GOU_PAGEROW As Integer = 58

    ''' <summary>
    ''' Kept at module level so Finally can release the same mutex that Main acquired.
    ''' </summary>
    Private m_mutex As Threading.Mutex

    Public Enum Keta_TaxProcFl
        Seikyu = 0
        Denpyo = 1
    End Enum

    Public Enum Keta_HosyoSeiqFl
        SYUKO = 0
        NYUKO = 1
    End Enum

    ''' <summary>既定の条件名か</summary>
    Public Function CheckIsDefaultJoken(ByVal PI_JokenNm As String, ByVal PI_Default As List(Of String)) As Boolean
        ' List.Contains does an exact, case-sensitive match against the default names.
        Return PI_Default.Contains(PI_JokenNm)
    End Function


    ''' <summary>
    ''' One setting record. UNYO_VAL_New starts equal to UNYO_VAL so that an edited value can be
    ''' compared with the loaded one.
    ''' </summary>
    Public Structure typKinouInfo
        Public PGID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public CAPTION As String
        Public UNYO_VAL As String
        Public HENKO_OK As Boolean
        Public HYOJI_OK As Boolean
        Public UNYO_VAL_New As String
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer,
                           ByVal PI_HyojiOk As Integer,
                           Optional ByVal PI_Bikou1 As String = "",
                           Optional ByVal PI_Bikou2 As String = "",
                           Optional ByVal PI_Bikou3 As String = "")
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            UNYO_VAL_New = PI_Val

            ' Only exactly 1 means True; 0, 2 or a negative value all give False.
            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If

            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If

            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub

        ''' <summary>
        ''' Loads a record from FK01. This also resets UNYO_VAL_New to the loaded value, which
        ''' discards any pending edit.
        ''' </summary>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            UNYO_VAL_New = PI_Unyo.UNYO_VAL
            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK
            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3
        End Sub
    End Structure

    ''' <summary>
    ''' 処理状態保持用変数
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>   デフォルト条件名称リスト </summary>
    Public m_defaultJoken As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Read by GoukeiStruct to decide between the tax columns and the amount columns.
    ''' </summary>
    Public m_Joken As Joken
    Public m_DefaultJokenCount As Integer
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' 開始処理関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Main()

        Dim strMsg As String = ""
        Dim strMutex As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            '------------------------------------------------------------------------------
            ' 多重起動チェック
            '------------------------------------------------------------------------------
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the full exe path with backslashes removed, because the kernel treats a
            ' backslash in a mutex name as a namespace separator. As a result, copies installed in
            ' different folders do not block each other.
            m_mutex = New Threading.Mutex(False, strMutex)
            ' WaitOne(0) tests without waiting; False means another process owns the mutex.
            ' blnMutex stays False so Finally does not call ReleaseMutex on a mutex this process
            ' never acquired, which would throw.
            If m_mutex.WaitOne(0, False) = False Then
                ' 既に起動していた場合
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            Else
                ' まだ起動していない場合
                blnMutex = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            '------------------------------------------------------------------------------
            ' 起動時処理
            '------------------------------------------------------------------------------
            ' 起動PGID設定
            gstrPgID = C_PG_ID

            ' A nonzero result stops startup. Any message placed in strMsg is still shown by the
            ' Finally block.
            If FK01_Initialize(True, strMsg) <> 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            ' Checked before Run so a form that set Abort while being built is disposed without
            ' ever being shown.
            using frmMain as SalesDetailForm = new SalesDetailForm()
                if frmMain.DialogResult <> DialogResult.Abort
                    Application.Run(frmMain)
                End If
            End using

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame

            ' Frame 0 of a fresh stack trace is Main itself, so the message names this method
            ' rather than where the exception was raised.
            stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ToString

        Finally
            ' Covers both an initialization message and a caught exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            FK01_Finalize()

            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub
End Module
