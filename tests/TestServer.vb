Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports NUnit.Framework

''' <summary>
''' Starts the SQL Server stand-in on a free loopback port with a fresh database for the whole run,
''' points the run's FkHanbai.udl and WebReport.udl at it and logs FK01 in as the company and user of db/init.sql.
''' </summary>
<SetUpFixture>
Public Class TestServer
    Public Shared Port As Integer
    Private Shared m_proc As Process

    <OneTimeSetUp>
    Public Sub StartServer()
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start() : Port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        Dim psi As New ProcessStartInfo("dotnet", String.Format("""{0}"" --port {1} --db ""{2}"" --init",
            Path.Combine(bin, "SqlServer", "SqlServer.dll"), Port, Path.Combine(Path.GetTempPath(), "MiteRioTest" & Port & ".db")))
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True
        m_proc = Process.Start(psi)
        Dim line As String = m_proc.StandardOutput.ReadLine()
        Assert.That(line, Does.StartWith("listening"), "SQL Server stand-in did not start")
        For Each udl As String In {Path.Combine(bin, "FkHanbai.udl"), Path.Combine(bin, "WebReport.udl")}
            File.WriteAllText(udl, Text.RegularExpressions.Regex.Replace(File.ReadAllText(udl), "127\.0\.0\.1,\d+", "127.0.0.1," & Port))
        Next
        Login()
    End Sub

    ''' <summary>FK01_Initialize as a program started with "company user" runs it.</summary>
    Public Shared Sub Login(Optional ByVal pgId As String = "LU43")
        Dim msg As String = ""
        gstrPgID = pgId
        Assert.That(FK01.FK01_Initialize(False, msg, {"test", "0001", "0001"}), [Is].EqualTo(0), msg)
    End Sub

    <OneTimeTearDown>
    Public Sub StopServer()
        If m_proc IsNot Nothing AndAlso Not m_proc.HasExited Then m_proc.Kill()
    End Sub
End Class

''' <summary>Runs each statement against the stand-in and asserts it succeeds.</summary>
Public Module Db
    Public Sub Sql(ParamArray ByVal lines() As String)
        For Each s As String In lines
            Assert.That(gcnnMain.RunSql(s), [Is].EqualTo(Com01Err.Ok), gcnnMain.ErrorMessage & s)
        Next
    End Sub

    ''' <summary>The first column of the query's first row as text; "" when there is no row.</summary>
    Public Function Val(ByVal sql As String) As String
        Dim ds As New DataSet
        Assert.That(gcnnMain.ExecuteAdapter(sql, ds), [Is].EqualTo(Com01Err.Ok).Or.EqualTo(Com01Err.Inv), sql)
        Return If(ds.Tables(0).Rows.Count = 0, "", Convert.ToString(ds.Tables(0).Rows(0)(0)))
    End Function
End Module
