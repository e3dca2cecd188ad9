// Stands in for Microsoft SQL Server: runs each rewritten statement on SQLite and answers with typed TDS rows, counts and errors.
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;
using SQLitePCL;

partial class Session
{
    enum K { Int, Big, Dec, Flt, Dt, Bit, Str, Max, Bin }
    HashSet<string> dates;

    // Runs each statement of a batch; returns false after the first error, which ends the batch.
    bool Exec(string text, Dictionary<string, object> prms, PacketWriter w, bool rpc)
    {
        var stmts = TSql.Split(text);
        int tok = rpc ? 0xFF : 0xFD;
        for (int i = 0; i < stmts.Count; i++)
        {
            int more = rpc || i < stmts.Count - 1 ? 1 : 0;
            var body = new PacketWriter();
            try { Statement(stmts[i], prms, body, tok, more); }
            catch (SqlError e)
            {
                // A failed statement ends the whole batch here and later statements never run,
                // where SQL Server carries on after statement-level errors such as a duplicate key
                // unless XACT_ABORT is on.
                Error(w, e.Number, e.Message);
                Done(w, tok, 2 | (rpc ? 1 : 0), 0, 0);
                return false;
            }
            w.Bytes(body.Buffer.ToArray());
        }
        if (stmts.Count == 0 && !rpc) Done(w, tok, 0, 0, 0);
        return true;
    }

    void Statement(List<string> t, Dictionary<string, object> prms, PacketWriter w, int tok, int more)
    {
        string first = t[0].ToUpperInvariant(), second = t.Count > 1 ? t[1].ToUpperInvariant() : "";
        switch (first)
        {
            case "SET":
                // Only LOCK_TIMEOUT takes effect; every other SET option, NOCOUNT among them, is
                // accepted and ignored, so row counts are still sent.
                if (second == "LOCK_TIMEOUT") { int ms = int.Parse(string.Concat(t.Skip(2))); raw.sqlite3_busy_timeout(cn.Handle, ms < 0 ? int.MaxValue : ms); }
                Done(w, tok, more, 0, 0); return;
            case "BEGIN" when second.StartsWith("TRAN"): Begin(w); Done(w, tok, more, 0, 0); return;
            case "COMMIT": Commit(w); Done(w, tok, more, 0, 0); return;
            case "ROLLBACK": Rollback(w); Done(w, tok, more, 0, 0); return;
            case "BACKUP":
                {
                    // BACKUP here deletes the target file and writes a SQLite copy of the database
                    // to it, not a SQL Server backup set, and ignores any WITH options.
                    string path = t.First(x => x.StartsWith('\''))[1..^1].Replace("''", "'").Replace('\\', '/');
                    File.Delete(path);
                    Raw("VACUUM INTO '" + path.Replace("'", "''") + "'");
                    Done(w, tok, more, 0, 0); return;
                }
            case "INSERT" when second != "INTO": t = [t[0], "INTO", .. t.Skip(1)]; break;
            case "UPDATE": t = TSql.UpdateFrom(t); break;
            case "DELETE": t = TSql.DeleteFrom(t); break;
        }
        bool dml = first is "INSERT" or "UPDATE" or "DELETE";
        string sql = TSql.Expressions(t, Dates());
        var db = cn.Handle;
        if (raw.sqlite3_prepare_v2(db, sql, out sqlite3_stmt st) != raw.SQLITE_OK) throw Fail(sql);
        using (st)
        {
            if (prms != null)
                foreach (var (name, v) in prms)
                {
                    int ix = raw.sqlite3_bind_parameter_index(st, name);
                    if (ix == 0) continue;
                    _ = v switch
                    {
                        null => raw.sqlite3_bind_null(st, ix),
                        long l => raw.sqlite3_bind_int64(st, ix, l),
                        double d => raw.sqlite3_bind_double(st, ix, d),
                        float f => raw.sqlite3_bind_double(st, ix, f),
                        byte[] b => raw.sqlite3_bind_blob(st, ix, b),
                        _ => raw.sqlite3_bind_text(st, ix, v.ToString()),
                    };
                }
            int n = raw.sqlite3_column_count(st);
            var rows = new List<object[]>();
            int rc;
            while ((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW)
            {
                var row = new object[n];
                for (int c = 0; c < n; c++)
                    row[c] = raw.sqlite3_column_type(st, c) switch
                    {
                        raw.SQLITE_INTEGER => raw.sqlite3_column_int64(st, c),
                        raw.SQLITE_FLOAT => raw.sqlite3_column_double(st, c),
                        raw.SQLITE_TEXT => raw.sqlite3_column_text(st, c).utf8_to_string(),
                        raw.SQLITE_BLOB => raw.sqlite3_column_blob(st, c).ToArray(),
                        _ => null,
                    };
                rows.Add(row);
            }
            if (rc != raw.SQLITE_DONE) throw Fail(sql);
            // INSERT, UPDATE and DELETE all report the same command code in the done token, where
            // SQL Server reports each statement's own.
            if (n == 0) { Done(w, tok, more | (dml ? 0x10 : 0), dml ? 0xC3 : 0, dml ? raw.sqlite3_changes(db) : 0); return; }
            var kinds = new (K k, int scale)[n];
            List<(string name, string type)> types = null;
            w.U8(0x81).U16(n);
            for (int c = 0; c < n; c++)
            {
                string decl = raw.sqlite3_column_decltype(st, c).utf8_to_string();
                if (decl == null)
                {
                    try { types ??= TSql.Types(t, Probe) ?? []; } catch (Exception) { types = []; }
                    if (types.Count == n) decl = types[c].type;
                }
                kinds[c] = Kind(decl, rows.Select(r => r[c]));
                if (tds72) w.I32(0); else w.U16(0);
                // Every column is flagged nullable whatever the table declares, unlike SQL Server.
                w.U16(1);
                switch (kinds[c].k)
                {
                    case K.Int: w.U8(0x26).U8(4); break;
                    case K.Big: w.U8(0x26).U8(8); break;
                    case K.Bit: w.U8(0x68).U8(1); break;
                    case K.Flt: w.U8(0x6D).U8(8); break;
                    case K.Dt: w.U8(0x6F).U8(8); break;
                    // Decimals always carry precision 38, and nvarchar columns 8000 bytes or max,
                    // not the declared precision or length SQL Server reports.
                    case K.Dec: w.U8(0x6A).U8(17).U8(38).U8(kinds[c].scale); break;
                    case K.Str: w.U8(0xE7).U16(8000).Bytes(Collation); break;
                    case K.Max: w.U8(0xE7).U16(0xFFFF).Bytes(Collation); break;
                    case K.Bin: w.U8(0xA5).U16(0xFFFF); break;
                }
                string name = raw.sqlite3_column_name(st, c).utf8_to_string();
                // Names with characters outside this set, such as spaces, are sent empty, where
                // SQL Server returns the name as written.
                w.BStr(Regex.IsMatch(name, @"^[\w$#@]{1,128}$") ? name : "");
            }
            foreach (var row in rows)
            {
                w.U8(0xD1);
                for (int c = 0; c < n; c++) Cell(w, kinds[c].k, kinds[c].scale, row[c]);
            }
            Done(w, tok, more | 0x10, 0xC1, rows.Count);
        }
    }

    // The DATETIME columns: each name that every table holding it declares as a date.
    HashSet<string> Dates()
    {
        if (dates != null) return dates;
        using var cmd = cn.CreateCommand();
        cmd.CommandText = "SELECT p.name FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table' GROUP BY p.name HAVING MIN(p.type LIKE '%DATE%' OR p.type LIKE '%TIME%') = 1";
        using var r = cmd.ExecuteReader();
        dates = new(StringComparer.OrdinalIgnoreCase);
        while (r.Read()) dates.Add(r.GetString(0));
        return dates;
    }

    // SQLite's names and declared types of the columns of a SELECT written in T-SQL; null when SQLite cannot prepare it.
    List<(string, string)> Probe(List<string> t)
    {
        int rc = raw.sqlite3_prepare_v2(cn.Handle, TSql.Expressions(t), out sqlite3_stmt st);
        using (st) return rc != raw.SQLITE_OK ? null : Enumerable.Range(0, raw.sqlite3_column_count(st)).Select(c => (raw.sqlite3_column_name(st, c).utf8_to_string(), raw.sqlite3_column_decltype(st, c).utf8_to_string())).ToList();
    }

    void Raw(string sql)
    {
        if (raw.sqlite3_exec(cn.Handle, sql) != raw.SQLITE_OK) throw Fail(sql);
    }

    SqlError Fail(string sql)
    {
        var db = cn.Handle;
        int ext = raw.sqlite3_extended_errcode(db);
        string msg = raw.sqlite3_errmsg(db).utf8_to_string();
        // SQLite errors not matched here become 50000 with SQLite's message, where SQL Server
        // sends its own error number and text.
        int number = ext switch
        {
            1555 or 2067 => 2627,
            1299 => 515,
            _ when (ext & 0xFF) is 5 or 6 => 1222,
            _ when (ext & 0xFF) == 19 => 547,
            _ when msg.StartsWith("no such table") => 208,
            _ when msg.StartsWith("no such column") => 207,
            _ when msg.StartsWith("ambiguous column") => 209,
            _ when msg.Contains("syntax error") => 102,
            _ => 50000,
        };
        if (number == 2627) msg = "Violation of PRIMARY KEY constraint. Cannot insert duplicate key. " + msg;
        if (number == 1222) msg = "Lock request time out period exceeded. " + msg;
        Console.Error.WriteLine($"error {number}: {msg}\n  in: {sql}");
        return new SqlError(number, msg);
    }

    // The TDS type of a column: from its declared SQLite type, else from the values it holds.
    static (K, int) Kind(string decl, IEnumerable<object> values)
    {
        string d = decl?.ToUpperInvariant() ?? "";
        var vals = values.Where(v => v != null).ToList();
        bool wide = vals.Any(v => v is long l && (l < int.MinValue || l > int.MaxValue));
        if (d.Contains("CHAR") || d.Contains("TEXT") || d.Contains("CLOB")) return (vals.Any(v => v is string s && s.Length > 4000) ? K.Max : K.Str, 0);
        if (d.Contains("BIGINT")) return (K.Big, 0);
        if (d.Contains("INT")) return (wide ? K.Big : K.Int, 0);
        if (d.Contains("BIT") || d.Contains("BOOL")) return (K.Bit, 0);
        if (d.Contains("DEC") || d.Contains("NUMERIC") || d.Contains("MONEY"))
        {
            var m = Regex.Match(d, @"\(\s*\d+\s*,\s*(\d+)\s*\)");
            return (K.Dec, m.Success ? int.Parse(m.Groups[1].Value) : d.Contains("MONEY") ? 4 : 0);
        }
        if (d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB")) return (K.Flt, 0);
        if (d.Contains("DATE") || d.Contains("TIME")) return (K.Dt, 0);
        if (d.Contains("BLOB") || d.Contains("BINARY") || d.Contains("IMAGE")) return (K.Bin, 0);
        if (vals.Count > 0 && vals.All(v => v is long)) return (wide ? K.Big : K.Int, 0);
        if (vals.Count > 0 && vals.All(v => v is long or double)) return (K.Flt, 0);
        if (vals.Count > 0 && vals.All(v => v is string s && Regex.IsMatch(s, @"^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d(\.\d{3})?$"))) return (K.Dt, 0);
        if (vals.Count > 0 && vals.All(v => v is byte[])) return (K.Bin, 0);
        return (vals.Any(v => Funcs.Str(v).Length > 4000) ? K.Max : K.Str, 0);
    }

    static void Cell(PacketWriter w, K k, int scale, object v)
    {
        if (v is string e && e.Trim() == "" && k is K.Int or K.Big or K.Dec or K.Flt or K.Bit) v = 0L;
        decimal n = 0; DateTime dt = default;
        bool ok = v != null && k switch
        {
            K.Dt => Funcs.Date(v, out dt),
            K.Str or K.Max or K.Bin => true,
            _ => Funcs.Num(v, out n),
        };
        if (!ok)
        {
            if (k is K.Str) w.U16(0xFFFF); else if (k is K.Max or K.Bin) w.I64(-1); else w.U8(0);
            return;
        }
        switch (k)
        {
            case K.Int: w.U8(4).I32((int)decimal.Truncate(n)); break;
            case K.Big: w.U8(8).I64((long)decimal.Truncate(n)); break;
            case K.Bit: w.U8(1).U8(n != 0 ? 1 : 0); break;
            case K.Flt: w.U8(8).F64(v is double x ? x : (double)n); break;
            case K.Dt:
                w.U8(8).I32((dt.Date - new DateTime(1900, 1, 1)).Days).I32((int)Math.Min(25919999, Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)));
                break;
            case K.Dec:
                {
                    var mag = new BigInteger(Math.Abs(Math.Round(n, scale, MidpointRounding.AwayFromZero)) * (decimal)Math.Pow(10, scale)).ToByteArray(true, false);
                    var b = new byte[16]; Array.Copy(mag, b, Math.Min(16, mag.Length));
                    w.U8(17).U8(n < 0 ? 0 : 1).Bytes(b);
                    break;
                }
            case K.Str:
                {
                    var b = Encoding.Unicode.GetBytes(Funcs.Str(v));
                    w.U16(b.Length).Bytes(b);
                    break;
                }
            case K.Max: w.Plp(Encoding.Unicode.GetBytes(Funcs.Str(v))); break;
            case K.Bin: w.Plp(v as byte[] ?? Encoding.UTF8.GetBytes(Funcs.Str(v))); break;
        }
    }
}
