// Stands in for Microsoft SQL Server: answers SqlClient over TDS on 127.0.0.1 and runs its T-SQL on a SQLite file.
using System.Net;
using System.Net.Sockets;
using Microsoft.Data.Sqlite;

int port = 1433; string root = null, db = null, schema = null, data = null; bool init = false;
for (int i = 0; i < args.Length; i++)
    switch (args[i])
    {
        case "--port": port = int.Parse(args[++i]); break;
        case "--db": db = args[++i]; break;
        case "--root": root = args[++i]; break;
        case "--schema": schema = args[++i]; break;
        case "--data": data = args[++i]; break;
        case "--init": init = true; break;
        default:
            Console.Error.WriteLine("usage: SqlServer --port N --db FILE [--init] [--root DIR] [--schema FILE] [--data FILE]");
            return 2;
    }
root ??= FindRoot(AppContext.BaseDirectory);
db = Path.GetFullPath(db ?? Path.Combine(root, "db", "MiteRio.db"));
if (init)
{
    Directory.CreateDirectory(Path.GetDirectoryName(db));
    foreach (var f in new[] { db, db + "-wal", db + "-shm", db + "-journal" }) File.Delete(f);
    using var cn = new SqliteConnection("Data Source=" + db + ";Pooling=False");
    cn.Open();
    using (var wal = cn.CreateCommand()) { wal.CommandText = "PRAGMA journal_mode=WAL"; wal.ExecuteNonQuery(); }
    using var tr = cn.BeginTransaction();
    foreach (var f in new[] { schema ?? Path.Combine(root, "db", "schema.sql"), data ?? Path.Combine(root, "db", "init.sql") })
    {
        using var cmd = cn.CreateCommand();
        cmd.Transaction = tr;
        cmd.CommandText = File.ReadAllText(f);
        cmd.ExecuteNonQuery();
    }
    tr.Commit();
}
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"listening on 127.0.0.1:{port}, database {db}");
while (true)
{
    var client = listener.AcceptTcpClient();
    new Thread(() => new Session(client, db).Run()) { IsBackground = true }.Start();
}

static string FindRoot(string dir)
{
    for (var d = new DirectoryInfo(dir); d != null; d = d.Parent)
        if (File.Exists(Path.Combine(d.FullName, "Directory.Build.props")) && Directory.Exists(Path.Combine(d.FullName, "stubs"))) return d.FullName;
    return Directory.GetCurrentDirectory();
}
