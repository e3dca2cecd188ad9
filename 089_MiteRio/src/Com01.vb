' Wraps one SQL Server connection, with its command, data adapter and optional transaction, behind
' methods that return Com01Def.Com01Err codes and keep error text in m_errMsg instead of throwing.
' A caller sets the connection string, from text or from a UDL file, with SetConnectionString,
' then calls RunSql, ExecuteReader or ExecuteAdapter, which open the connection on demand. Open
' also sends SET LOCK_TIMEOUT. When m_autoClose is on and no transaction is active, RunSql and
' ExecuteAdapter close the connection after each call. BeginTrans, Commit and RollBack share
' m_tran, and every command is attached to it while it is set. Errors and, optionally, executed
' SQL are appended to log files.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Public Class Com01 : Implements IDisposable

    Public Const C_CN_CLOUDDB_STRING As String = "database.windows.net"

    Private Const C_AZURE_PWD As String = "<AZURE_SQL_PASSWORD>"
    ''' <summary>
    ''' A single connection, command and adapter are reused by every call, so one instance runs one
    ''' statement at a time.
    ''' </summary>
    Protected m_cnn As New SqlConnection
    Protected m_cnString As String = ""
    Protected m_udlPath As String = ""
    Protected m_cmd As New SqlCommand
    Protected m_da As New SqlDataAdapter
    ''' <summary>
    ''' Set by BeginTrans and cleared by Commit or RollBack; while set, commands join it and
    ''' auto-close is suppressed.
    ''' </summary>
    Protected m_tran As SqlTransaction
    ''' <summary>
    ''' Busy flag for ExecuteAdapter, read and set under m_AdapterLock and cleared in its Finally
    ''' block.
    ''' </summary>
    Protected m_InExecuteAdapter As Boolean = False
    Private ReadOnly m_AdapterLock As New Object
    ''' <summary>
    ''' Monthly error log name, fixed in the constructor, so an instance that lives into a new month
    ''' keeps writing to the earlier month's file.
    ''' </summary>
    Protected m_logFileNm As String = ""
    ''' <summary>
    ''' Holds the last SqlException.Number, converted to text.
    ''' </summary>
    Protected m_errNumber As String = ""
    Protected m_errMsg As String = ""
    ''' <summary>
    ''' Offset of server time from local time, cached by GetSvrTime while m_getSvrTime is True; both
    ''' are reset whenever the connection string changes.
    ''' </summary>
    Protected m_svrTimeGap As TimeSpan
    Protected m_getSvrTime As Boolean = False
    Protected m_sqlLogPath As String = ""
    ''' <summary>
    ''' Command timeout in seconds, applied to m_cmd before each execution.
    ''' </summary>
    Public m_sqlTimeout As Integer = Com01Def.C_sqlTimeout
    ''' <summary>
    ''' Sent to the server by Open as SET LOCK_TIMEOUT.
    ''' </summary>
    Public m_lockTimeout As Integer = Com01Def.C_lockTimeout
    ''' <summary>
    ''' When True, RunSql and ExecuteAdapter close the connection after each call unless a
    ''' transaction is open.
    ''' </summary>
    Public m_autoClose As Boolean = True
    ''' <summary>
    ''' Enables SqlLogOut; its file is RunSql.log in the application startup folder.
    ''' </summary>
    Public m_sqlLogOn As Boolean = False
    ''' <summary>
    ''' Error logging is skipped while this is empty.
    ''' </summary>
    Public m_logDir As String = ""

    ''' <summary>
    ''' True only after Open has both opened the connection and set the lock timeout; cleared when a
    ''' different connection string is applied.
    ''' </summary>
    Public m_OpenSuccessed As Boolean

    ''' <summary>
    ''' Cloud when the connection string contains C_CN_CLOUDDB_STRING, otherwise Local; GetSvrTime
    ''' uses it to adjust server time.
    ''' </summary>
    Public m_DBServerFl As Com01Def.genmDBServerFl

    ReadOnly Property ErrorMessage() As String
        Get
            Return m_errMsg
        End Get
    End Property
    ReadOnly Property ConnectionState() As ConnectionState
        Get
            Return m_cnn.State
        End Get
    End Property
    ReadOnly Property DatabaseNm() As String
        Get
            Return m_cnn.Database
        End Get
    End Property

    Sub New()

        m_logFileNm = "Com01Err_" & Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log"
        m_sqlLogPath = Path.Combine(Application.StartupPath, "RunSql.log")
        m_OpenSuccessed = False

    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    ''' <summary>
    ''' Rolls back any pending transaction and closes before releasing objects; the Finally block
    ''' disposes the adapter, command and connection even if closing fails, leaving the fields
    ''' Nothing so the instance cannot be reused.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal PI_Disposing As Boolean)

        Try
            Me.RollBack()
            Me.Close()

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)

        Finally
            If m_da IsNot Nothing Then
                m_da.Dispose()
                m_da = Nothing
            End If
            If m_cmd IsNot Nothing Then
                m_cmd.Dispose()
                m_cmd = Nothing
            End If
            If m_cnn IsNot Nothing Then
                m_cnn.Dispose()
                m_cnn = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Takes PI_CnString when it is not blank, otherwise reads it from the UDL file, then applies
    ''' it to m_cnn unless it matches the string already stored. Returns ArgErr when both inputs are
    ''' blank and Err when the UDL read fails.
    ''' </summary>
    Public Function SetConnectionString(ByVal PI_CnString As String, _
                                        ByVal PI_UdlPath As String) As Com01Def.Com01Err

        Dim UdlRC As Com01Def.Com01Err
        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            'UDL->CnString()
            If Trim(PI_CnString) = "" And Trim(PI_UdlPath) = "" Then
                m_errMsg = "接続文字列、UDLフルパスが共に指定されていません。"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            If Trim(PI_CnString) = "" Then
                ' PI_CnString is ByVal here, so the string read from the UDL file is not passed
                ' back to the caller.
                UdlRC = Me.ReadUdl(PI_UdlPath, PI_CnString)
                If UdlRC <> Com01Def.Com01Err.Ok Then
                    m_errMsg = "UDLファイルから接続文字列の取得に失敗しました。" & vbNewLine & m_errMsg
                    Exit Try
                End If
            End If

            m_udlPath = Trim(PI_UdlPath)

            ' m_cnString holds the string with the timeout suffix appended, so the input is
            ' compared in that form. The cloud password is appended first, as the stored string
            ' set here also holds it.
            'SQL Azureだった場合、パスワードを設定する
            If PI_CnString.IndexOf(C_CN_CLOUDDB_STRING) <> -1 Then
                PI_CnString = PI_CnString & ";Password=" & C_AZURE_PWD
            End If

            ' An equal string keeps the open connection and the cached server time gap. Example:
            ' with input "Data Source=s;Initial Catalog=d", the stored form is that text plus
            ' ";Connection Timeout=" and C_cnnTimeout.
            If m_cnString = PI_CnString & ";Connection Timeout=" & Com01Def.C_cnnTimeout Then
            Else
                '接続文字列が異なっている場合

                m_OpenSuccessed = False

                'コネクションが既に開いていたら閉じる
                If m_cnn.State = ConnectionState.Open Then
                    Me.Close()
                End If

                ' The connection is closed above before the string is replaced, because an open
                ' SqlConnection does not accept a new connection string.
                m_cnn.ConnectionString = PI_CnString & ";Connection Timeout=" & Com01Def.C_cnnTimeout
                m_cnString = m_cnn.ConnectionString

                m_getSvrTime = False
                m_svrTimeGap = TimeSpan.Parse("0")

            End If

            ' The flag is checked on every call, including when the string was unchanged.
            If m_cnn.ConnectionString.IndexOf(C_CN_CLOUDDB_STRING) <> -1 Then
                m_DBServerFl = Com01Def.genmDBServerFl.Cloud
            Else
                m_DBServerFl = Com01Def.genmDBServerFl.Local
            End If

            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Returns through PO_ConnString the first line of the file that contains "Provider=", with the
    ''' SQLOLEDB provider entry removed so that SqlConnection can use the rest. Returns ArgErr for a
    ''' blank path and Err when the file cannot be opened or holds no such line.
    ''' </summary>
    Public Function ReadUdl(ByVal PI_UdlPath As String, _
                            ByRef PO_ConnString As String) As Com01Def.Com01Err

        '--- udlファイルから接続文字列を作成する

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim Index As Integer
        Dim WorkStr As String
        Dim FrConnStr As StreamReader = Nothing

        m_errMsg = ""

        Try

            PO_ConnString = ""

            If Trim(PI_UdlPath) = "" Then
                m_errMsg = "UDLファイルパスが指定されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            Try
                ' An open failure returns Err at once; the outer Finally still runs but finds the
                ' reader Nothing.
                FrConnStr = New StreamReader(PI_UdlPath, Encoding.GetEncoding("utf-8"))

            Catch ex As Exception
                m_errMsg = "ファイルのオープンに失敗しました(ファイル：" & PI_UdlPath & ")"
                Me.ErrLogOut(Nothing)
                Return RtnCD

            End Try

            ' Only the first matching line is used; any later lines are ignored.
            Do Until FrConnStr.EndOfStream
                WorkStr = FrConnStr.ReadLine()
                Index = WorkStr.IndexOf("Provider=")
                If Index <> -1 Then
                    PO_ConnString = WorkStr
                    Exit Do
                End If
            Loop

            If PO_ConnString = "" Then
                m_errMsg = "UDLファイルに接続文字列がありませんでした。"
                Exit Try
            End If

            'UDLファイル由来のプロバイダー文字列を削除
            PO_ConnString = Replace(PO_ConnString, "Provider=SQLOLEDB.1;", "")
            ' The form with the trailing semicolon is removed first so that no leading ";" is
            ' left. Example: "Provider=SQLOLEDB.1;Integrated Security=SSPI;Data Source=s" becomes
            ' "Integrated Security=SSPI;Data Source=s".
            PO_ConnString = Replace(PO_ConnString, "Provider=SQLOLEDB.1", "")

            FrConnStr.Close()
            FrConnStr.Dispose()
            FrConnStr = Nothing

            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
            ' Disposes the reader on every early exit; errors from closing it are ignored.
            Try
                If FrConnStr IsNot Nothing Then
                    FrConnStr.Close()
                    FrConnStr.Dispose()
                End If
            Catch ex As Exception
                'Nothing
            End Try
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Returns ChkErr if no connection string has been applied; a connection or lock timeout
    ''' failure returns Err with the message in m_errMsg.
    ''' </summary>
    Public Function Open() As Com01Def.Com01Err

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            If m_cnString = "" Then
                m_errMsg = "接続文字列が指定されていません。"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ChkErr
                Exit Try
            End If

            m_cnn.Open()

            'ロックタイムアウト設定
            Dim Backup As Boolean
            ' Auto-close is switched off for the SET command so RunSql does not close the
            ' connection it was just opened for; the saved setting is restored right after.
            Backup = m_autoClose
            m_autoClose = False

            Dim IntRC As Integer
            IntRC = Me.RunSql("SET LOCK_TIMEOUT " & m_lockTimeout, 0)
            m_autoClose = Backup

            ' RunSql's failure codes are negative, while Ok is not, so a negative value marks
            ' failure.
            If IntRC < 0 Then
                m_errMsg = "ロックタイムアウトの設定に失敗" & vbNewLine & m_errMsg
                Exit Try
            End If

            m_OpenSuccessed = True
            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As SqlException
            m_errMsg = ex.Message
            m_errNumber = ex.Number
            Me.ErrLogOut(ex)
            Exit Try

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Rolling back first means a pending transaction is discarded, never committed, when the
    ''' connection closes. Errors are only logged.
    ''' </summary>
    Public Sub Close()

        Try

            ' RollBack clears m_errMsg, so callers that need their earlier message save it before
            ' calling Close.
            Me.RollBack()
            m_cnn.Close()

            Exit Try

        Catch ex As SqlException
            m_errMsg = ex.Message
            m_errNumber = ex.Number
            Me.ErrLogOut(ex)
            Exit Try

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Opens the connection first if needed, because BeginTransaction needs an open connection; the
    ''' transaction stays bound to m_cnn until Commit or RollBack.
    ''' </summary>
    Public Function BeginTrans() As Com01Def.Com01Err

        Dim IntRC As Integer
        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            If m_cnn.State <> ConnectionState.Open Then

                IntRC = Me.Open()
                m_errMsg = m_errMsg
                If IntRC < 0 Then
                    Exit Try
                End If

            End If

            m_tran = m_cnn.BeginTransaction()
            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Succeeds without doing anything when no transaction is pending; after committing, the
    ''' transaction is disposed and cleared so auto-close works again.
    ''' </summary>
    Public Function Commit() As Com01Def.Com01Err

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            If m_tran Is Nothing Then
                RtnCD = Com01Def.Com01Err.Ok
                Exit Try
            End If
            m_tran.Commit()
            m_tran.Dispose()
            m_tran = Nothing
            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Also called by Close and Dispose, so it returns Ok when no transaction is pending.
    ''' </summary>
    Public Function RollBack() As Com01Def.Com01Err

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            If m_tran Is Nothing Then
                RtnCD = Com01Def.Com01Err.Ok
                Exit Try
            End If
            m_tran.Rollback()
            m_tran = Nothing
            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Returns Ok when the reader has rows and Inv when it has none. The connection is never closed
    ''' here because the caller reads from it, and the caller owns and must close the reader.
    ''' </summary>
    Public Function ExecuteReader(ByVal PI_SqlStr As String, _
                                  ByRef PO_SqlReader As SqlDataReader) As Com01Def.Com01Err

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim IntRC As Integer
        m_errMsg = ""

        Try

            If Trim(PI_SqlStr) = "" Then
                m_errMsg = "SQLが指定されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If
            If m_cnString = "" Then
                m_errMsg = "接続文字列が未設定です"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ChkErr
                Exit Try
            End If

            If m_cnn.State <> ConnectionState.Open Then

                IntRC = Me.Open()
                If IntRC < 0 Then
                    Exit Try
                End If

            End If

            m_cmd.Connection = m_cnn
            m_cmd.CommandText = PI_SqlStr
            m_cmd.CommandTimeout = m_sqlTimeout
            m_cmd.CommandType = CommandType.Text

            If m_tran IsNot Nothing Then
                m_cmd.Transaction = m_tran
            Else
                m_cmd.Transaction = Nothing
            End If

            Me.SqlLogOut(PI_SqlStr)

            PO_SqlReader = m_cmd.ExecuteReader

            If PO_SqlReader Is Nothing Then
                RtnCD = Com01Def.Com01Err.Inv
            Else
                ' With no rows, the reader moves on to the next result set before Inv is returned;
                ' the reader is still handed back.
                If PO_SqlReader.HasRows = False Then
                    PO_SqlReader.NextResult()
                    RtnCD = Com01Def.Com01Err.Inv
                Else
                    RtnCD = Com01Def.Com01Err.Ok
                End If

            End If

            Exit Try

        Catch ex As SqlException
            m_errMsg = ex.Message
            m_errNumber = ex.Number
            Me.ErrLogOut(ex)
            ' Server error 1222 maps to LockErr; other SQL errors keep the default Err.
            If ex.Number = 1222 Then
                RtnCD = Com01Def.Com01Err.LockErr
            End If
            Exit Try

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Fills the caller's DataSet through the shared adapter. Returns Ok when the last table in the
    ''' DataSet has rows and Inv when it has none or no table exists. Returns ArgErr for blank SQL
    ''' or a missing DataSet, and ChkErr for no connection string.
    ''' </summary>
    Public Function ExecuteAdapter(ByVal PI_SqlStr As String, _
                                   ByRef PO_Ds As DataSet, _
                                   Optional ByVal PI_TableName As String = "") As Com01Def.Com01Err
        '※PO_Dsのインスタンスは、呼び出し元で作成しておくこと

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim IntRC As Integer
        Dim ErrBk As String

        m_errMsg = ""

        Try

            ' Waits, polling every 100 ms, until no other ExecuteAdapter call is running on this
            ' instance. The flag is tested and set under the lock so that only one caller claims
            ' it; Exit Do leaves the SyncLock block and releases the lock.
            Do
                SyncLock m_AdapterLock
                    If m_InExecuteAdapter = False Then
                        '発行済フラグON
                        m_InExecuteAdapter = True
                        Exit Do
                    End If
                End SyncLock
                '他処理でExecuteAdapterを発行している場合、終了を待つ
                System.Threading.Thread.Sleep(100)
            Loop

            If Trim(PI_SqlStr) = "" Then
                m_errMsg = "SQLが指定されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            ' The DataSet must already exist, because Fill adds tables to it.
            If PO_Ds Is Nothing Then
                m_errMsg = "PO_Dsのインスタンスが作成されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            If m_cnString = "" Then
                m_errMsg = "接続文字列が未設定です"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ChkErr
                Exit Try
            End If

            If m_cnn.State <> ConnectionState.Open Then

                IntRC = Me.Open()
                If IntRC < 0 Then
                    Exit Try
                End If

            End If

            m_cmd.Connection = m_cnn
            m_cmd.CommandText = PI_SqlStr
            m_cmd.CommandTimeout = m_sqlTimeout
            m_cmd.CommandType = CommandType.Text

            If m_tran IsNot Nothing Then
                m_cmd.Transaction = m_tran
            Else
                m_cmd.Transaction = Nothing
            End If
            ' The adapter reuses the shared command, so its text, timeout and transaction are
            ' those set just above.
            m_da.SelectCommand = m_cmd

            Me.SqlLogOut(PI_SqlStr)

            ' Without a name, Fill uses the adapter's default table name; with one, it fills or
            ' creates that table.
            If PI_TableName = "" Then
                m_da.Fill(PO_Ds)
            Else
                m_da.Fill(PO_Ds, PI_TableName)
            End If

            ' Only the newest table is checked, so tables already in the caller's DataSet do not
            ' affect the result.
            If PO_Ds.Tables.Count > 0 Then
                '直前に作成されたテーブルが対象
                If PO_Ds.Tables(PO_Ds.Tables.Count - 1).Rows.Count = 0 Then
                    RtnCD = Com01Def.Com01Err.Inv
                    Exit Try
                End If
                RtnCD = Com01Def.Com01Err.Ok
                Exit Try
            End If

            RtnCD = Com01Def.Com01Err.Inv
            Exit Try

        Catch ex As SqlException
            m_errMsg = ex.Message
            m_errNumber = ex.Number
            Me.ErrLogOut(ex)
            If ex.Number = 1222 Then
                RtnCD = Com01Def.Com01Err.LockErr
            End If
            Exit Try

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
            ' Close calls RollBack, which clears m_errMsg, so the message is saved and restored
            ' around it.
            ErrBk = m_errMsg  '直前エラー複写
            Try
                ' The connection is left open during a transaction; otherwise it is closed when
                ' auto-close is on.
                If m_tran Is Nothing And m_autoClose Then
                    Me.Close()
                End If

            Catch ex As Exception
                'Nothing
            End Try
            m_errMsg = ErrBk  '直前エラー抹消対処
            ' Cleared on every exit path, including validation failures, so a waiting caller can
            ' proceed.
            m_InExecuteAdapter = False

        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Runs a non-query statement and returns the server's affected-row count through PO_UpLine.
    ''' SQL error 2627 maps to PrKeyErr, 1222 to LockErr and any other to Err. A missing connection
    ''' string returns ArgErr here, not ChkErr.
    ''' </summary>
    Public Function RunSql(ByVal PI_SqlStr As String, _
                           Optional ByRef PO_UpLine As Integer = 0) As Com01Def.Com01Err

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim IntRC As Integer
        Dim ErrBk As String

        m_errMsg = ""

        Try

            If Trim(PI_SqlStr) = "" Then
                m_errMsg = "SQLが指定されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If
            If m_cnString = "" Then
                m_errMsg = "接続文字列が未設定です"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            If m_cnn.State <> ConnectionState.Open Then

                IntRC = Me.Open()
                If IntRC < 0 Then
                    Exit Try
                End If

            End If

            m_cmd.Connection = m_cnn
            m_cmd.CommandText = PI_SqlStr
            m_cmd.CommandTimeout = m_sqlTimeout
            m_cmd.CommandType = CommandType.Text

            If m_tran IsNot Nothing Then
                m_cmd.Transaction = m_tran
            Else
                m_cmd.Transaction = Nothing
            End If

            Me.SqlLogOut(PI_SqlStr)

            ' ExecuteNonQuery returns -1 for statements that affect no rows, such as SET.
            PO_UpLine = m_cmd.ExecuteNonQuery()
            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As SqlException
            m_errMsg = ex.Message
            m_errNumber = ex.Number
            Me.ErrLogOut(ex)
            If ex.Number = 2627 Then
                RtnCD = Com01Def.Com01Err.PrKeyErr
                Exit Try
            End If
            If ex.Number = 1222 Then
                RtnCD = Com01Def.Com01Err.LockErr
                Exit Try
            End If
            RtnCD = Com01Def.Com01Err.Err
            Exit Try

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
            ' Keeps the error message across Close, as in ExecuteAdapter.
            ErrBk = m_errMsg  '直前エラー複写
            Try
                If m_tran Is Nothing And m_autoClose Then
                    Me.Close()
                End If

            Catch ex As Exception
                'Nothing
            End Try
            m_errMsg = ErrBk  '直前エラー抹消対処

        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Returns local time shifted by the cached server offset, formatted as "yyyy/MM/dd HH:mm:ss",
    ''' or as "yyyyMMdd" when PI_RetunYmdOnly is True. Returns an empty string on an exception.
    ''' </summary>
    Public Function GetSvrTime(Optional ByVal PI_RetunYmdOnly As Boolean = False) As String

        Dim Ds As New DataSet
        Dim IntRC As Integer
        Dim DateTime As DateTime
        Dim SvrTime As String = ""

        m_errMsg = ""

        Try

            ' The server is queried only once per connection string. Example: if the server
            ' reports 10:00:05 when local time is 10:00:00, the gap is 5 seconds, and a later
            ' local 11:00:00 returns 11:00:05.
            If m_getSvrTime = False Then

                '取得未実施の場合
                IntRC = Me.ExecuteAdapter("SELECT GETDATE() AS SVR_TIME", Ds, "")
                ' When the query fails or returns no row, the flag is still set below, so the
                ' previous gap (zero after a string change) stays in use until the connection
                ' string changes.
                If IntRC = Com01Def.Com01Err.Ok Then

                    'サーバー日時取得
                    If m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then

                        'クラウドDBの場合
                        Dim DateValue As Date = Ds.Tables(0).Rows(0).Item(0)
                        DateTime = DateTime.Parse(DateValue)
                        ' For a cloud server, nine hours are added to the returned value before
                        ' the gap is taken.
                        DateTime = DateTime.AddHours(9)
                        m_svrTimeGap = DateTime - Now
                    Else
                        m_svrTimeGap = DateTime.Parse(Ds.Tables(0).Rows(0).Item(0)) - Now

                    End If

                End If

                m_getSvrTime = True
            End If

            If PI_RetunYmdOnly = True Then
                SvrTime = Now.Add(m_svrTimeGap).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                SvrTime = Now.Add(m_svrTimeGap).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally

        End Try

        Return SvrTime

    End Function

    Public Function BackupToDisc(ByVal PI_DstPath As String, _
                                 Optional ByVal PI_Uwagaki As Boolean = True) As Com01Def.Com01Err
        'DB全体をバックアップ(1つのファイルを上書き)

        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim IntRC As Integer
        Dim WorkStr As String = ""

        m_errMsg = ""

        Try

            If Trim(PI_DstPath) = "" Then
                m_errMsg = "バックアップファイルの作成先が指定されていません"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            ' The database name is bracket-quoted, with any "]" doubled, and quotes in the path
            ' are doubled, because both are placed directly into the SQL text.
            Dim DbNm As String = "[" & Replace(m_cnn.Database, "]", "]]") & "]"
            Dim DstPath As String = Replace(PI_DstPath, "'", "''")

            'バックアップ実行
            If PI_Uwagaki = True Then
                ' WITH INIT overwrites the backup sets already in the file; without it, the new
                ' backup is appended.
                IntRC = Me.RunSql("BACKUP DATABASE " & DbNm & " TO DISK='" & DstPath & "' WITH INIT ", 0)
            Else
                IntRC = Me.RunSql("BACKUP DATABASE " & DbNm & " TO DISK='" & DstPath & "' ", 0)
            End If

            ' A RunSql failure replaces RunSql's detailed message with a generic one; the detail
            ' remains in the error log.
            If IntRC < 0 Then
                m_errMsg = "データベースバックアップに失敗"
                Exit Try
            End If

            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally

        End Try

        Return RtnCD

    End Function

    ''' <summary>
    ''' Appends a block to the monthly log under m_logDir, holding the current m_errMsg and then
    ''' either the SQL details or the call stack. Writes nothing when m_logDir is empty, and
    ''' swallows its own failures so logging never raises errors.
    ''' </summary>
    Protected Sub ErrLogOut(ByRef PI_Ex As Exception)

        Dim WorkStr As String
        Dim Writer As StreamWriter = Nothing
        Dim IntI As Integer
        Dim Trace As StackTrace
        Dim Flame As StackFrame
        Dim SQLEx As SqlException

        Try
            If m_logDir = "" Then
                Exit Try
            End If

            If m_logDir.EndsWith("\") Then
                WorkStr = m_logDir & m_logFileNm
            Else
                WorkStr = m_logDir & "\" & m_logFileNm
            End If

            Writer = New StreamWriter(WorkStr, True)

            Writer.WriteLine("")
            Writer.WriteLine("<<***** " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " START *****>>")
            Writer.WriteLine("[message]  " & m_errMsg)

            ' A Nothing exception fails the TypeOf test and takes the stack-trace branch.
            If PI_Ex IsNot Nothing And TypeOf (PI_Ex) Is SqlException Then
                '例外がSql関連の場合
                Writer.WriteLine("[SQL]  " & m_cmd.CommandText)
                SQLEx = PI_Ex
                Writer.WriteLine("[Server]  " & SQLEx.Server)
                Writer.WriteLine("[Source]  " & SQLEx.Source)
                For IntI = 0 To SQLEx.Errors.Count - 1
                    Writer.WriteLine("[Index]  " & IntI)
                    Writer.WriteLine("Error: " & SQLEx.Errors(IntI).ToString())
                    Writer.WriteLine("Number: " & SQLEx.Errors(IntI).Number)
                Next

            Else
                'Sql以外の場合
                Trace = New StackTrace()
                ' Records up to 11 frames of the stack at this point, starting with ErrLogOut
                ' itself, not the stack of the exception.
                For IntI = 0 To 10
                    Flame = Trace.GetFrame(IntI)
                    If Flame IsNot Nothing Then
                        Writer.WriteLine("   場所 " & Flame.GetMethod().ToString())
                    End If
                Next

            End If

            Writer.WriteLine("<<***** " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " END *****>>")

            Writer.Close()
            Writer.Dispose()
            Writer = Nothing

        Catch ex As Exception
            'Nothing
        Finally
            If Writer IsNot Nothing Then
                Writer.Close()
                Writer.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends a timestamped copy of each SQL statement when m_sqlLogOn is True; blank SQL is
    ''' skipped. It is called just before execution, so failed statements are logged too.
    ''' </summary>
    Protected Sub SqlLogOut(ByRef PI_Sql As String)

        Dim Writer As StreamWriter = Nothing

        Try

            If Trim(PI_Sql) = "" Or Not m_sqlLogOn Then
                Exit Try
            End If

            Writer = New StreamWriter(m_sqlLogPath, True)
            Writer.WriteLine("")
            Writer.WriteLine("<" & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & PI_Sql)

            Writer.Close()
            Writer.Dispose()
            Writer = Nothing

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
        Finally
            If Writer IsNot Nothing Then
                Writer.Close()
                Writer.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works like SetConnectionString but adds no cloud password and does not set m_DBServerFl.
    ''' PI_CnString is ByRef, so a string read from the UDL file is returned to the caller, and
    ''' PI_DBNm receives the database name from m_cnn.
    ''' </summary>
    Public Function GetConnectionString(ByRef PI_CnString As String, _
                                        ByVal PI_UdlPath As String, _
                                        ByRef PI_DBNm As String) As Com01Def.Com01Err

        Dim UdlRC As Com01Def.Com01Err
        Dim RtnCD As Com01Def.Com01Err = Com01Def.Com01Err.Err
        m_errMsg = ""

        Try

            'UDL->CnString()
            If Trim(PI_CnString) = "" And Trim(PI_UdlPath) = "" Then
                m_errMsg = "接続文字列、UDLフルパスが共に指定されていません。"
                Me.ErrLogOut(Nothing)
                RtnCD = Com01Def.Com01Err.ArgErr
                Exit Try
            End If

            If Trim(PI_CnString) = "" Then
                UdlRC = Me.ReadUdl(PI_UdlPath, PI_CnString)
                If UdlRC <> Com01Def.Com01Err.Ok Then
                    m_errMsg = "UDLファイルから接続文字列の取得に失敗しました。" & vbNewLine & m_errMsg
                    Exit Try
                End If

            End If

            m_udlPath = Trim(PI_UdlPath)

            If m_cnString = PI_CnString & ";Connection Timeout=" & Com01Def.C_cnnTimeout Then
            Else
                '接続文字列が異なっている場合

                m_OpenSuccessed = False

                'コネクションが既に開いていたら閉じる
                If m_cnn.State = ConnectionState.Open Then
                    Me.Close()
                End If

                m_cnn.ConnectionString = PI_CnString & ";Connection Timeout=" & Com01Def.C_cnnTimeout
                m_cnString = m_cnn.ConnectionString

                m_getSvrTime = False
                m_svrTimeGap = TimeSpan.Parse("0")

            End If

            ' Read after the string is applied, so it reflects the new string even when the
            ' connection is not open.
            PI_DBNm = m_cnn.Database

            RtnCD = Com01Def.Com01Err.Ok

        Catch ex As Exception
            m_errMsg = ex.Message
            Me.ErrLogOut(ex)
            Exit Try

        Finally
        End Try

        Return RtnCD

    End Function
End Class
