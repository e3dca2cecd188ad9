// Stands in for Microsoft SQL Server: one client's TDS session (pre-login, login, batches, RPC calls, transactions).
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using Microsoft.Data.Sqlite;
using SQLitePCL;

class SqlError(int number, string message) : Exception(message) { public int Number = number; }

class PacketWriter
{
    public readonly MemoryStream Buffer = new();
    readonly BinaryWriter b;
    public PacketWriter() => b = new BinaryWriter(Buffer);
    public PacketWriter U8(int v) { b.Write((byte)v); return this; }
    public PacketWriter U16(int v) { b.Write((ushort)v); return this; }
    public PacketWriter I32(int v) { b.Write(v); return this; }
    public PacketWriter I64(long v) { b.Write(v); return this; }
    public PacketWriter F64(double v) { b.Write(v); return this; }
    public PacketWriter Bytes(byte[] v) { b.Write(v); return this; }
    public PacketWriter BStr(string s) => U8(s.Length).Bytes(Encoding.Unicode.GetBytes(s));
    public PacketWriter UsStr(string s) => U16(s.Length).Bytes(Encoding.Unicode.GetBytes(s));
    public PacketWriter Plp(byte[] v) { if (v == null) return I64(-1); I64(v.Length); if (v.Length > 0) I32(v.Length).Bytes(v); return I32(0); }
}

class PacketReader(byte[] d, int p = 0)
{
    public int Position = p;
    public bool More => Position < d.Length;
    public byte Peek => d[Position];
    public byte[] Bytes(int n) { var r = d[Position..(Position + n)]; Position += n; return r; }
    public int U8() => d[Position++];
    public int U16() { Position += 2; return BitConverter.ToUInt16(d, Position - 2); }
    public int I32() { Position += 4; return BitConverter.ToInt32(d, Position - 4); }
    public long I64() { Position += 8; return BitConverter.ToInt64(d, Position - 8); }
    public long UInt(int n) { long v = 0; for (int i = n - 1; i >= 0; i--) v = v << 8 | d[Position + i]; Position += n; return v; }
    public string UStr(int n) => Encoding.Unicode.GetString(Bytes(n * 2));
    public byte[] Plp()
    {
        if (I64() == -1) return null;
        var m = new MemoryStream();
        for (int n; (n = I32()) != 0;) m.Write(Bytes(n));
        return m.ToArray();
    }
}

partial class Session(TcpClient client, string dbPath)
{
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    static long tranIds;
    readonly Stream net = client.GetStream();
    SqliteConnection cn;
    int packetSize = 4096, tranCount;
    bool tds72 = true;
    byte[] tranId = new byte[8];

    public void Run()
    {
        try
        {
            cn = new SqliteConnection("Data Source=" + dbPath + ";Pooling=False");
            cn.Open();
            Funcs.Register(cn);
            raw.sqlite3_busy_timeout(cn.Handle, 30000);
            for (byte[] msg; (msg = Receive(out byte type, out byte status)) != null;)
            {
                var w = new PacketWriter();
                if ((status & 0x18) != 0 && tranCount > 0) Rollback(null);
                try
                {
                    switch (type)
                    {
                        case 0x12: Send(4, PreLogin()); continue;
                        case 0x10: Login(msg, w); break;
                        case 0x01: Batch(msg, w); break;
                        case 0x03: Rpc(msg, w); break;
                        case 0x0E: TransactionManager(msg, w); break;
                        case 0x06: Done(w, 0xFD, 0x20, 0, 0); break;
                        default: throw new SqlError(50000, "Unsupported TDS message " + type);
                    }
                }
                catch (SqlError e) { w = new PacketWriter(); Error(w, e.Number, e.Message); Done(w, 0xFD, 2, 0, 0); }
                Send(4, w.Buffer.ToArray());
            }
        }
        catch (IOException) { }
        catch (SocketException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { cn?.Dispose(); client.Close(); }
    }

    byte[] Receive(out byte type, out byte status)
    {
        var m = new MemoryStream(); var h = new byte[8]; type = status = 0;
        for (bool first = true; ; first = false)
        {
            if (!Fill(h)) return null;
            if (first) { type = h[0]; status = h[1]; }
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            if (!Fill(b)) return null;
            m.Write(b);
            if ((h[1] & 1) != 0) return m.ToArray();
        }
    }

    bool Fill(byte[] b)
    {
        for (int o = 0, n; o < b.Length; o += n) if ((n = net.Read(b, o, b.Length - o)) <= 0) return false;
        return true;
    }

    void Send(byte type, byte[] data)
    {
        int max = packetSize - 8; byte id = 1;
        for (int o = 0; ; o += max)
        {
            int n = Math.Min(max, data.Length - o); bool last = o + n >= data.Length;
            var p = new byte[n + 8];
            p[0] = type; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[5] = 51; p[6] = id++;
            Buffer.BlockCopy(data, o, p, 8, n);
            net.Write(p);
            if (last) return;
        }
    }

    static byte[] PreLogin()
    {
        // VERSION, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT, THREADID, MARS
        var opts = new (int tok, byte[] val)[] { (0, new byte[] { 16, 0, 0, 0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
        var w = new PacketWriter(); int off = opts.Length * 5 + 1;
        foreach (var (tok, val) in opts) { w.U8(tok).U8(off >> 8).U8(off).U8(0).U8(val.Length); off += val.Length; }
        w.U8(0xFF);
        foreach (var o in opts) w.Bytes(o.val);
        return w.Buffer.ToArray();
    }

    /// <summary>
    /// The login credentials are never read, so any user name and password is accepted, whereas SQL
    /// Server checks them and fails a bad login with error 18456.
    /// </summary>
    void Login(byte[] msg, PacketWriter w)
    {
        var r = new PacketReader(msg, 4);
        var ver = r.Bytes(4);
        tds72 = ver[3] >= 0x72;
        packetSize = Math.Clamp(BitConverter.ToInt32(msg, 8), 512, 32767);
        // The requested database name is only echoed back in the ENVCHANGE token, and the session
        // always works on dbPath, while SQL Server would switch to that database or reject the
        // login.
        string dbName = new PacketReader(msg, BitConverter.ToUInt16(msg, 68)).UStr(BitConverter.ToUInt16(msg, 70));
        Tok(w, 0xE3, t => t.U8(1).BStr(dbName == "" ? "master" : dbName).BStr("master"));
        Tok(w, 0xE3, t => t.U8(7).U8(5).Bytes(Collation).U8(0));
        Tok(w, 0xAD, t => t.U8(1).Bytes(ver.Reverse().ToArray()).BStr("Microsoft SQL Server").U8(16).U8(0).U8(0).U8(0));
        Tok(w, 0xE3, t => t.U8(4).BStr(packetSize.ToString()).BStr("4096"));
        Done(w, 0xFD, 0, 0, 0);
    }

    PacketReader Body(byte[] msg)
    {
        var r = new PacketReader(msg);
        if (tds72) r.Position = r.I32();
        return r;
    }

    void Batch(byte[] msg, PacketWriter w)
    {
        var r = Body(msg);
        Exec(Encoding.Unicode.GetString(msg, r.Position, msg.Length - r.Position), null, w, false);
    }

    void Rpc(byte[] msg, PacketWriter w)
    {
        var r = Body(msg);
        int nl = r.U16();
        string proc = nl == 0xFFFF ? r.U16() switch { 10 => "sp_executesql", 11 => "sp_prepare", 12 => "sp_execute", 13 => "sp_prepexec", int n => "procedure #" + n } : r.UStr(nl);
        r.U16();
        var ps = new List<(string name, object value)>();
        while (r.More && r.Peek != 0xFF && r.Peek != 0x80)
        {
            string name = r.UStr(r.U8());
            r.U8();
            ps.Add((name, Value(r)));
        }
        bool ok = true;
        // Only sp_executesql and sp_reset_connection run here, and the reset only rolls back the
        // transaction; SQL Server also executes sp_prepare, sp_execute, sp_prepexec and stored
        // procedures, which give error 2812 here. The sp_executesql declaration string is skipped,
        // so parameters keep their wire types.
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) && ps.Count > 0)
            ok = Exec(Convert.ToString(ps[0].value), ps.Skip(2).ToDictionary(p => p.name, p => p.value), w, true);
        else if (proc.Equals("sp_reset_connection", StringComparison.OrdinalIgnoreCase)) { if (tranCount > 0) Rollback(w); }
        else { Error(w, 2812, $"Could not find stored procedure '{proc}'."); ok = false; }
        w.U8(0x79).I32(ok ? 0 : -6);
        Done(w, 0xFE, ok ? 0 : 2, 0xE0, 0);
    }

    void TransactionManager(byte[] msg, PacketWriter w)
    {
        // Save point and other transaction manager requests fail here, and a begin request's
        // isolation level and name are ignored, unlike SQL Server.
        switch (Body(msg).U16())
        {
            case 5: Begin(w); break;
            case 7: Commit(w); break;
            case 8: Rollback(w); break;
            default: Error(w, 50000, "Unsupported transaction request"); Done(w, 0xFD, 2, 0, 0); return;
        }
        Done(w, 0xFD, 0, 0, 0);
    }

    void Begin(PacketWriter w)
    {
        if (tranCount++ > 0) return;
        Raw("BEGIN IMMEDIATE");
        tranId = BitConverter.GetBytes(Interlocked.Increment(ref tranIds));
        Tok(w, 0xE3, t => t.U8(8).U8(8).Bytes(tranId).U8(0));
    }

    void Commit(PacketWriter w)
    {
        if (tranCount > 1) { tranCount--; return; }
        if (tranCount == 1) Raw("COMMIT");
        tranCount = 0;
        Tok(w, 0xE3, t => t.U8(9).U8(0).U8(8).Bytes(tranId));
    }

    void Rollback(PacketWriter w)
    {
        if (tranCount > 0) Raw("ROLLBACK");
        tranCount = 0;
        if (w != null) Tok(w, 0xE3, t => t.U8(10).U8(0).U8(8).Bytes(tranId));
    }

    static void Tok(PacketWriter w, int token, Action<PacketWriter> body)
    {
        var t = new PacketWriter(); body(t);
        w.U8(token).U16((int)t.Buffer.Length).Bytes(t.Buffer.ToArray());
    }

    void Done(PacketWriter w, int tok, int status, int cmd, long count)
    {
        w.U8(tok).U16(status).U16(cmd);
        if (tds72) w.I64(count); else w.I32((int)count);
    }

    void Error(PacketWriter w, int number, string message) => Tok(w, 0xAA, t =>
    {
        // The line number is fixed at 1 and the procedure name left empty, whereas SQL Server
        // reports where the error arose.
        t.I32(number).U8(1).U8(16).UsStr(message.Length > 4000 ? message[..4000] : message).BStr("MiteRio").BStr("");
        if (tds72) t.I32(1); else t.U16(1);
    });

    // Reads one RPC parameter's TYPE_INFO and value into long, double, string, byte[] or null.
    static object Value(PacketReader r)
    {
        int ty = r.U8();
        switch (ty)
        {
            case 0x1F: return null;
            case 0x30: case 0x32: return (long)r.U8();
            case 0x34: return (long)(short)r.U16();
            case 0x38: return (long)r.I32();
            case 0x7F: return r.I64();
            case 0x3B: return (double)BitConverter.Int32BitsToSingle(r.I32());
            case 0x3E: return BitConverter.Int64BitsToDouble(r.I64());
            case 0x3D: return DateTime1900(r.I32(), r.I32());
            case 0x3A: return Funcs.Fmt(new DateTime(1900, 1, 1).AddDays(r.U16()).AddMinutes(r.U16()));
            case 0x3C: return (double)((long)r.I32() << 32 | (uint)r.I32()) / 10000;
            case 0x7A: return r.I32() / 10000.0;
            case 0x6A: case 0x6C:
                {
                    r.U8(); r.U8(); int scale = r.U8(), len = r.U8();
                    if (len == 0) return null;
                    int sign = r.U8();
                    var v = (double)(new BigInteger(r.Bytes(len - 1), true) ) / Math.Pow(10, scale);
                    return sign == 1 ? v : -v;
                }
            case 0x28: case 0x29: case 0x2A: case 0x2B:
                {
                    int scale = ty == 0x28 ? 0 : r.U8(), len = r.U8();
                    if (len == 0) return null;
                    int tlen = ty == 0x28 ? 0 : ty == 0x29 ? len : len - (ty == 0x2A ? 3 : 5);
                    long ticks = r.UInt(tlen) * (long)Math.Pow(10, 7 - scale);
                    var d = (ty == 0x29 ? DateTime.Today : new DateTime(1, 1, 1).AddDays(r.UInt(3))).AddTicks(ticks);
                    if (ty == 0x2B) d = d.AddMinutes((short)r.U16());
                    return Funcs.Fmt(d);
                }
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                {
                    r.U8(); int len = r.U8();
                    if (len == 0) return null;
                    return ty switch
                    {
                        0x24 => new Guid(r.Bytes(16)).ToString().ToUpperInvariant(),
                        0x6D => len == 4 ? BitConverter.Int32BitsToSingle(r.I32()) : BitConverter.Int64BitsToDouble(r.I64()),
                        0x6E => len == 4 ? r.I32() / 10000.0 : (double)((long)r.I32() << 32 | (uint)r.I32()) / 10000,
                        0x6F => len == 4 ? Funcs.Fmt(new DateTime(1900, 1, 1).AddDays(r.U16()).AddMinutes(r.U16())) : DateTime1900(r.I32(), r.I32()),
                        _ => len switch { 1 => (long)r.U8(), 2 => (long)(short)r.U16(), 4 => (long)r.I32(), _ => r.I64() },
                    };
                }
            case 0xA5: case 0xA7: case 0xAD: case 0xAF: case 0xE7: case 0xEF: case 0x22: case 0x23: case 0x63:
                {
                    bool text = ty is not (0xA5 or 0xAD or 0x22), longLen = ty is 0x22 or 0x23 or 0x63;
                    int max = longLen ? r.I32() : r.U16();
                    if (text) r.Bytes(5);
                    byte[] v;
                    if (max == 0xFFFF && !longLen) v = r.Plp();
                    else { int len = longLen ? r.I32() : r.U16(); v = len == -1 || (!longLen && len == 0xFFFF) ? null : r.Bytes(len); }
                    if (v == null || !text) return v;
                    return ty is 0xE7 or 0xEF or 0x63 ? Encoding.Unicode.GetString(v) : Encoding.Latin1.GetString(v);
                }
            // sql_variant, xml, user-defined and table-valued parameters end here with error 8016,
            // though SQL Server accepts them.
            default: throw new SqlError(8016, $"Parameter type 0x{ty:X2} is not supported.");
        }
    }

    static string DateTime1900(int days, int ticks) => Funcs.Fmt(new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round((uint)ticks / 0.3)));
}
