// Stands in for Microsoft SQL Server: rewrites the T-SQL the programs send into SQLite SQL and supplies T-SQL's functions.
using System.Globalization;
using Microsoft.Data.Sqlite;

static class TSql
{
    static readonly HashSet<string> Kw = new(StringComparer.OrdinalIgnoreCase) { "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "THEN", "ELSE", "WHEN", "CASE", "IN", "IS", "LIKE", "BETWEEN", "AS", "BY", "SET", "VALUES", "DISTINCT", "TOP", "ALL", "UNION", "EXCEPT", "INTERSECT", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "FULL", "HAVING", "ESCAPE", "EXISTS", "INTO", "ORDER", "GROUP", "WITH", "ASC", "DESC" };
    static readonly HashSet<string> Hints = new(StringComparer.OrdinalIgnoreCase) { "NOLOCK", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "PAGLOCK", "XLOCK", "NOWAIT", "READUNCOMMITTED", "READCOMMITTED", "REPEATABLEREAD", "SERIALIZABLE" };

    static bool Is(string t, string k) => string.Equals(t, k, StringComparison.OrdinalIgnoreCase);
    static bool IsWord(string t) => char.IsLetter(t[0]) || t[0] is '_' or '#' or '"';
    static bool OperandEnd(string t) => t == ")" || Is(t, "END") || t[0] is '\'' or '@' || char.IsDigit(t[0]) || IsWord(t) && !Kw.Contains(t);

    static List<string> Tokens(string s)
    {
        var t = new List<string>();
        for (int i = 0; i < s.Length;)
        {
            char c = s[i], n = i + 1 < s.Length ? s[i + 1] : '\0';
            int st = i;
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && n == '-') { while (i < s.Length && s[i] != '\n') i++; continue; }
            if (c == '/' && n == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? s.Length : e + 2; continue; }
            if (c is 'N' or 'n' && n == '\'') { st = ++i; c = '\''; }
            if (c == '\'')
            {
                for (i++; i < s.Length; i++) if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') i++; else break; }
                i++;
            }
            else if (c is '[' or '"')
            {
                // A closing bracket ends the name at once, so a doubled ]] inside a bracketed name
                // is not read as one ] the way SQL Server reads it.
                int e = s.IndexOf(c == '[' ? ']' : '"', i + 1); i = e < 0 ? s.Length : e + 1;
                t.Add("\"" + s[(st + 1)..(i - 1)] + "\""); continue;
            }
            else if (char.IsDigit(c) || c == '.' && char.IsDigit(n)) while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
            else if (char.IsLetter(c) || c is '_' or '@' or '#') while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] is '_' or '@' or '#' or '$')) i++;
            else i += c is '<' or '>' or '!' && n is '=' or '>' or '<' || c == '|' && n == '|' ? 2 : 1;
            t.Add(s[st..Math.Min(i, s.Length)]);
        }
        return t;
    }

    // The batch's statements, split at semicolons, as token lists.
    public static List<List<string>> Split(string sql)
    {
        var r = new List<List<string>> { new() };
        int d = 0;
        foreach (var x in Tokens(sql))
        {
            if (x == "(") d++; else if (x == ")") d--;
            if (x == ";" && d == 0) r.Add(new()); else r[^1].Add(x);
        }
        return r.Where(s => s.Count > 0).ToList();
    }

    static int Close(List<string> t, int i)
    {
        bool paren = t[i] == "(";
        for (int d = 0; i < t.Count; i++)
            if (paren ? t[i] == "(" : Is(t[i], "CASE")) d++;
            else if ((paren ? t[i] == ")" : Is(t[i], "END")) && --d == 0) return i;
        return t.Count - 1;
    }

    static int Open(List<string> t, int i)
    {
        bool paren = t[i] == ")";
        for (int d = 0; i >= 0; i--)
            if (paren ? t[i] == ")" : Is(t[i], "END")) d++;
            else if ((paren ? t[i] == "(" : Is(t[i], "CASE")) && --d == 0) return i;
        return 0;
    }

    static int Find(List<string> t, int from, int to, Func<string, bool> match)
    {
        for (int i = from, d = 0; i < to; i++)
        {
            if (d == 0 && match(t[i])) return i;
            if (t[i] == "(") d++; else if (t[i] == ")") d--;
        }
        return -1;
    }

    static bool Compound(string t) => Is(t, "UNION") || Is(t, "ALL") || Is(t, "EXCEPT") || Is(t, "INTERSECT");
    static bool Call(List<string> t, int i) => i + 1 < t.Count && t[i + 1] == "(" && IsWord(t[i]) && !Kw.Contains(t[i]);

    // Expression-level rewrites: names, hints, functions, TOP and string '+'; dates names the DATETIME columns.
    public static string Expressions(List<string> t, ISet<string> dates = null)
    {
        t = new List<string>(t);
        for (int i = 0; i + 2 < t.Count; i++)
            if (t[i + 1] == "." && (Is(t[i], "dbo") || Is(t[i], "sys"))) { t[i + 2] = Is(t[i], "sys") ? "sys_" + t[i + 2] : t[i + 2]; t.RemoveRange(i, 2); }
        // A DATETIME column compared with a string literal: SQL Server converts the literal, so both sides compare as dates.
        int w = Is(t[0], "UPDATE") ? Find(t, 0, t.Count, x => Is(x, "WHERE")) : 1;
        for (int i = Math.Max(w, 1); dates != null && w > 0 && i + 1 < t.Count; i++)
            if (t[i] is "=" or "<>" or "!=" or "<" or ">" or "<=" or ">=" && t[i + 1][0] == '\'' && IsWord(t[i - 1]) && dates.Contains(t[i - 1].Trim('"')))
            {
                t.Insert(i + 2, ")"); t.InsertRange(i + 1, ["T_CONVERT", "(", "'DATETIME'", ","]);
                t.Insert(i, ")"); t.InsertRange(i > 2 && t[i - 2] == "." ? i - 3 : i - 1, ["T_CONVERT", "(", "'DATETIME'", ","]);
                i += 10;
            }
        for (int i = 0; i + 1 < t.Count; i++)
            if (Is(t[i], "COLLATE")) t[i + 1] = t[i + 1].Contains("_CI", StringComparison.OrdinalIgnoreCase) ? "NOCASE" : "BINARY";
            else if (t[i] == "(" && Hints.Contains(t[i + 1])) { int e = Close(t, i); if (i > 0 && Is(t[i - 1], "WITH")) i--; t.RemoveRange(i, e - i + 1); i--; }
        for (int i = 0; i + 1 < t.Count; i++)
        {
            if (t[i + 1] != "(" || !IsWord(t[i])) continue;
            string u = t[i].ToUpperInvariant();
            switch (u)
            {
                // IFNULL returns whichever value it picks as it is, while SQL Server's ISNULL
                // converts the replacement to the first argument's type.
                case "ISNULL": t[i] = "IFNULL"; break;
                case "SUBSTRING": t[i] = "substr"; break;
                case "LEN": case "LEFT": case "RIGHT": case "CHARINDEX": case "SPACE": case "GETDATE": case "YEAR": case "MONTH": case "DAY": case "ROUND": t[i] = "T_" + u; break;
                case "DATEADD": case "DATEDIFF": case "DATEPART": t[i] = "T_" + u; t[i + 2] = "'" + t[i + 2] + "'"; break;
                case "CONVERT":
                    {
                        int c = Find(t, i + 2, Close(t, i + 1), x => x == ",");
                        if (c < 0) break;
                        string type = string.Concat(t.GetRange(i + 2, c - i - 2));
                        t.RemoveRange(i + 2, c - i - 2); t.Insert(i + 2, "'" + type + "'"); t[i] = "T_CONVERT";
                        break;
                    }
                case "CAST":
                    {
                        int e = Close(t, i + 1), a = Find(t, i + 2, e, x => Is(x, "AS"));
                        if (a < 0) break;
                        string type = string.Concat(t.GetRange(a + 1, e - a - 1));
                        t.RemoveRange(a, e - a); t.InsertRange(a, [",", "'" + type + "'"]); t[i] = "T_CAST";
                        break;
                    }
            }
        }
        for (int i = 0; i + 1 < t.Count; i++)
            if (t[i] == "(" && Is(t[i + 1], "SELECT") && (i == 0 || i > 0 && Compound(t[i - 1]) || Close(t, i) + 1 < t.Count && Compound(t[Close(t, i) + 1])))
            { t.InsertRange(i, ["SELECT", "*", "FROM"]); i += 3; }
        // SQL Server takes a bare ORDER BY name for the select column of that name, also when it is written alias.NAME.
        int ob = -1, fr = Find(t, 0, t.Count, x => Is(x, "FROM"));
        for (int i = 0, d = 0; i + 1 < t.Count; i++) { d += t[i] == "(" ? 1 : t[i] == ")" ? -1 : 0; if (d == 0 && Is(t[i], "ORDER") && Is(t[i + 1], "BY")) ob = i + 2; }
        for (int i = ob; ob > 0 && fr > 0 && Find(t, 0, t.Count, Compound) < 0 && i < t.Count; i++)
            if (IsWord(t[i]) && !Kw.Contains(t[i]) && t[i - 1] != "." && (i + 1 == t.Count || t[i + 1] != "." && t[i + 1] != "(") && !Enumerable.Range(1, fr).Any(j => Is(t[j - 1], "AS") && Is(t[j], t[i])))
                for (int j = 2; j < fr; j++)
                    if (t[j - 1] == "." && Is(t[j], t[i]) && (t[j + 1] == "," || j + 1 == fr) && t.Take(j).Count(x => x == "(") == t.Take(j).Count(x => x == ")")) { t.InsertRange(i, [t[j - 2], "."]); i += 2; break; }
        Top(t);
        for (int i = 1; i + 1 < t.Count; i++)
        {
            if (t[i] != "+" || !OperandEnd(t[i - 1])) continue;
            int l = LeftStart(t, i - 1), r = RightEnd(t, i + 1);
            t[i] = ",";
            t.Insert(r + 1, ")");
            t.InsertRange(l, ["T_ADD", "("]);
            i += 2;
        }
        return string.Join(" ", t);
    }

    static int LeftStart(List<string> t, int p)
    {
        while (true)
        {
            int s = t[p] == ")" || Is(t[p], "END") ? Open(t, p) : p;
            if (t[s] == "(" && s > 0 && Call(t, s - 1)) s--;
            if (s > 1 && (t[s - 1] is "." or "*" or "/" or "%" || t[s - 1] == "-" && OperandEnd(t[s - 2]))) { p = s - 2; continue; }
            return s > 0 && t[s - 1] == "-" ? s - 1 : s;
        }
    }

    static int RightEnd(List<string> t, int p)
    {
        while (true)
        {
            if (t[p] is "-" or "+") p++;
            int e = t[p] == "(" || Is(t[p], "CASE") ? Close(t, p) : Call(t, p) ? Close(t, p + 1) : p;
            if (e + 2 < t.Count && t[e + 1] is "." or "*" or "/" or "%") { p = e + 2; continue; }
            return e;
        }
    }

    // SELECT TOP n ... becomes SELECT ... LIMIT n at the end of that SELECT; a branch of a UNION is wrapped first.
    static void Top(List<string> t)
    {
        for (int i = 0; i + 2 < t.Count; i++)
        {
            if (!Is(t[i], "SELECT")) continue;
            int k = i + 1 + (Is(t[i + 1], "DISTINCT") || Is(t[i + 1], "ALL") ? 1 : 0);
            if (k + 1 >= t.Count || !Is(t[k], "TOP")) continue;
            int ne = t[k + 1] == "(" ? Close(t, k + 1) : k + 1, re = ne + 1;
            var n = t.GetRange(k + 1, ne - k);
            bool percent = re < t.Count && Is(t[re], "PERCENT");
            if (percent) re++;
            if (re + 1 < t.Count && Is(t[re], "WITH") && Is(t[re + 1], "TIES")) re += 2;
            t.RemoveRange(k, re - k);
            // TOP ... PERCENT is dropped with no LIMIT, so every row comes back; WITH TIES is
            // dropped too, so tied rows past n are left out, unlike SQL Server.
            if (percent) continue;
            int j = i + 1;
            for (int d = 0; j < t.Count; j++)
                if (t[j] == "(") d++;
                else if (t[j] == ")" && d-- == 0) break;
                else if (d == 0 && Compound(t[j]) && !Is(t[j], "ALL")) break;
            bool branch = j < t.Count && t[j] != ")" || i > 0 && Compound(t[i - 1]);
            t.InsertRange(j, ["LIMIT", .. n]);
            if (branch) { t.Insert(j + 1 + n.Count, ")"); t.InsertRange(i, ["SELECT", "*", "FROM", "("]); i += 4; }
        }
    }

    // The names and T-SQL types SQL Server gives a SELECT's columns, from their expressions (null where unknown); probe answers SQLite's names and declared types of a SELECT's columns.
    public static List<(string name, string type)> Types(List<string> t, Func<List<string>, List<(string, string)>> probe)
    {
        int s = 1, e;
        List<(string name, string type)> r;
        if (t[0] == "(") { e = Close(t, 0) + 1; r = Types(t.GetRange(1, e - 2), probe); }
        else
        {
            if (!Is(t[0], "SELECT")) return null;
            if (Is(t[s], "DISTINCT") || Is(t[s], "ALL")) s++;
            if (Is(t[s], "TOP")) for (s = (t[s + 1] == "(" ? Close(t, s + 1) : s + 1) + 1; Is(t[s], "PERCENT") || Is(t[s], "WITH") || Is(t[s], "TIES"); s++) ;
            e = Find(t, s, t.Count, x => Is(x, "FROM") || Is(x, "INTO") || Is(x, "WHERE") || Is(x, "ORDER") || Compound(x));
            if (e < 0) e = t.Count;
            int fe = e < t.Count && Is(t[e], "FROM") ? Find(t, e, t.Count, x => Is(x, "WHERE") || Is(x, "GROUP") || Is(x, "HAVING") || Is(x, "ORDER") || Compound(x)) : e;
            var src = t.GetRange(e, (fe < 0 ? t.Count : fe) - e);
            r = [];
            foreach (var x in Args(t, s, e)) r.AddRange(Item(x, src, probe));
        }
        int c = Find(t, e, t.Count, x => Is(x, "UNION") || Is(x, "EXCEPT") || Is(x, "INTERSECT"));
        var more = c < 0 ? null : Types(t.Skip(c + (Is(t[c + 1], "ALL") ? 2 : 1)).ToList(), probe);
        return more?.Count == r.Count ? r.Select((a, i) => (a.name, Wider(a.type, more[i].type))).ToList() : r;
    }

    static List<List<string>> Args(List<string> t, int from, int to)
    {
        var r = new List<List<string>>();
        for (int s = from, c; s <= to; s = c + 1) { c = Find(t, s, to, x => x == ","); if (c < 0) c = to; r.Add(t.GetRange(s, c - s)); }
        return r;
    }

    // A FROM list's sources in order: alias (else name) and the tokens of a derived table.
    static List<(string alias, List<string> sub)> Sources(List<string> t)
    {
        var r = new List<(string, List<string>)>();
        for (int i = 0, d = 0; i + 1 < t.Count; i++)
        {
            if (d == 0 && (Is(t[i], "FROM") || Is(t[i], "JOIN") || t[i] == ","))
            {
                int p = i + 1; List<string> sub = null;
                if (t[p] == "(") { int e = Close(t, p); sub = t.GetRange(p + 1, e - p - 1); p = e; }
                else while (p + 2 < t.Count && t[p + 1] == ".") p += 2;
                if (p + 2 < t.Count && Is(t[p + 1], "AS")) p++;
                r.Add(((p + 1 < t.Count && IsWord(t[p + 1]) && !Kw.Contains(t[p + 1]) ? t[p + 1] : t[p]).Trim('"'), sub));
            }
            if (t[i] == "(") d++; else if (t[i] == ")") d--;
        }
        return r;
    }

    static List<(string, string)> Item(List<string> x, List<string> src, Func<List<string>, List<(string, string)>> probe)
    {
        string name = x[^1];
        if (x.Count > 2 && Is(x[^2], "AS")) x = x.Take(x.Count - 2).ToList();
        else if (x.Count > 1 && (IsWord(x[^1]) && !Kw.Contains(x[^1]) || x[^1][0] == '\'') && OperandEnd(x[^2])) x = x.Take(x.Count - 1).ToList();
        else if (!IsWord(name)) name = "";
        if (x[^1] != "*" || x.Count > 1 && x[^2] != ".") return [(name.Trim('"', '\''), Ex(x, src, probe))];
        var r = new List<(string, string)>();
        foreach (var (alias, sub) in Sources(src))
            if (x.Count == 1 || Is(alias, x[^3].Trim('"'))) r.AddRange((sub == null ? probe(["SELECT", alias, ".", "*", .. src]) : Types(sub, probe)) ?? throw new InvalidOperationException());
        return r;
    }

    // An expression's T-SQL type as SQL Server derives it from literals, column types, functions and operators.
    static string Ex(List<string> x, List<string> src, Func<List<string>, List<(string, string)>> probe)
    {
        if (x.Count == 0) return null;
        if (Is(x[0], "DISTINCT") || Is(x[0], "ALL")) return Ex(x.Skip(1).ToList(), src, probe);
        if (x[0] == "(" && Close(x, 0) == x.Count - 1) return Is(x[1], "SELECT") ? Types(x.GetRange(1, x.Count - 2), probe)?[0].type : Ex(x.GetRange(1, x.Count - 2), src, probe);
        var ops = new List<int>();
        for (int i = 0; i < x.Count; i++)
            if (x[i] == "(" || Is(x[i], "CASE")) i = Close(x, i);
            else if (i > 0 && x[i] is "+" or "-" or "*" or "/" or "%" && OperandEnd(x[i - 1])) ops.Add(i);
        if (ops.Count > 0)
        {
            string r = Ex(x.GetRange(0, ops[0]), src, probe);
            for (int k = 0; k < ops.Count; k++) { int a = ops[k] + 1, b = k + 1 < ops.Count ? ops[k + 1] : x.Count; r = Wider(r, Ex(x.GetRange(a, b - a), src, probe), x[ops[k]]); }
            return r;
        }
        if (x[0] is "-" or "+") return Ex(x.Skip(1).ToList(), src, probe);
        string u = x[0].ToUpperInvariant();
        if (x.Count == 1 && (char.IsDigit(u[0]) || u[0] == '.')) return u.Contains('.') ? $"decimal(38,{u.Length - u.IndexOf('.') - 1})" : long.Parse(u) > int.MaxValue ? "decimal(38,0)" : "int";
        if (x.Count == 1 && u[0] == '\'') return "nvarchar";
        if (u == "CASE")
        {
            string r = null;
            for (int i = 1, s = -1; i < x.Count; i++)
            {
                if (x[i] == "(" || Is(x[i], "CASE")) { i = Close(x, i); continue; }
                if ((Is(x[i], "WHEN") || Is(x[i], "ELSE") || Is(x[i], "END")) && s > 0) { r = Wider(r, Ex(x.GetRange(s, i - s), src, probe)); s = -1; }
                if (Is(x[i], "THEN") || Is(x[i], "ELSE")) s = i + 1;
            }
            return r;
        }
        if (Call(x, 0) && Close(x, 1) == x.Count - 1)
        {
            var a = Args(x, 2, x.Count - 1);
            switch (u)
            {
                case "COUNT": case "LEN": case "CHARINDEX": case "DATEDIFF": case "DATEPART": case "YEAR": case "MONTH": case "DAY": return "int";
                case "GETDATE": case "DATEADD": return "datetime";
                case "LEFT": case "RIGHT": case "SUBSTRING": case "LTRIM": case "RTRIM": case "UPPER": case "LOWER": case "REPLACE": case "SPACE": case "STR": return "nvarchar";
                case "SUM": case "AVG": case "MIN": case "MAX": case "ABS": case "ROUND": case "FLOOR": case "CEILING": return Ex(a[0], src, probe);
                case "ISNULL": return Ex(a[0], src, probe) ?? Ex(a[1], src, probe);
                case "COALESCE": return a.Select(y => Ex(y, src, probe)).Aggregate((p, q) => Wider(p, q));
                case "CONVERT": return string.Concat(a[0]);
                case "CAST": return string.Concat(a[0].SkipWhile(y => !Is(y, "AS")).Skip(1));
            }
        }
        if (!x.All(y => y == "." || IsWord(y) && !Kw.Contains(y))) return null;
        if (probe(["SELECT", .. x, .. src]) is [(_, string d)] && d != null) return d;
        foreach (var (alias, sub) in Sources(src))
            if (sub != null && (x.Count == 1 || Is(alias, x[^3].Trim('"'))))
                foreach (var (n, ty) in Types(sub, probe) ?? []) if (Is(n, x[^1].Trim('"'))) return ty;
        return null;
    }

    static int Rank(string t)
    {
        t = t.ToUpperInvariant();
        return t.Contains("DATE") || t.Contains("TIME") ? 6 : t.Contains("FLOA") || t.Contains("REAL") ? 5 : t.Contains("DEC") || t.Contains("NUM") || t.Contains("MONEY") ? 4 : t.Contains("BIGINT") ? 3 : t.Contains("INT") ? 2 : t.Contains("BIT") ? 1 : 0;
    }

    static int Scale(string t) => int.TryParse(t.Split(',').ElementAtOrDefault(1)?.TrimEnd(')', ' '), out int s) ? s : t.ToUpperInvariant().Contains("MONEY") ? 4 : 0;

    // The type of a combination (operator, CASE, UNION) by SQL Server's type precedence.
    static string Wider(string a, string b, string op = "+")
    {
        if (a == null || b == null) return a ?? b;
        int ra = Rank(a), rb = Rank(b);
        if (ra == 4 && rb is >= 2 and <= 4 || rb == 4 && ra is 2 or 3)
            return $"decimal(38,{(op == "*" ? Scale(a) + Scale(b) : op == "/" ? Math.Max(6, Scale(a)) : Math.Max(Scale(a), Scale(b)))})";
        return ra >= rb ? a : b;
    }

    // The table and alias in a FROM list that an UPDATE or DELETE names as its target.
    static (string table, string alias) Target(List<string> t, int from, int end, string name)
    {
        for (int i = from, d = 0; i < end - 1; i++)
        {
            if (t[i] == "(") d++; else if (t[i] == ")") d--;
            if (d != 0 || !(Is(t[i], "FROM") || Is(t[i], "JOIN") || t[i] == ",")) continue;
            int p = i + 1;
            while (p + 2 < end && t[p + 1] == ".") p += 2;
            string table = t[p], alias = p + 2 < end && Is(t[p + 1], "AS") ? t[p + 2] : p + 1 < end && IsWord(t[p + 1]) && !Kw.Contains(t[p + 1]) ? t[p + 1] : table;
            if (Is(alias, name) || Is(table, name)) return (table, alias);
        }
        return (null, null);
    }

    // UPDATE x SET c = e FROM <joins> WHERE w becomes UPDATE t AS T__ SET c = (SELECT e FROM <joins> WHERE x.rowid = T__.rowid AND w) WHERE EXISTS (...).
    public static List<string> UpdateFrom(List<string> t)
    {
        int set = Find(t, 1, t.Count, x => Is(x, "SET"));
        if (set < 0) return t;
        int from = Find(t, set, t.Count, x => Is(x, "FROM")), end = from < 0 ? t.Count : from;
        var sets = new List<List<string>> { new() };
        for (int i = set + 1, d = 0; i < end; i++)
        {
            if (sets[^1].Count == 0 && i + 3 < end && t[i + 1] == "." && t[i + 3] == "=") i += 2;
            if (t[i] == "(") d++; else if (t[i] == ")") d--;
            if (d == 0 && t[i] == ",") sets.Add(new()); else sets[^1].Add(t[i]);
        }
        int where = from < 0 ? -1 : Find(t, from, t.Count, x => Is(x, "WHERE")), fe = where < 0 ? t.Count : where;
        var (table, alias) = from < 0 ? (null, null) : Target(t, from, fe, t[set - 1]);
        if (table == null) return [.. t.Take(set + 1), .. sets.SelectMany((a, i) => i == 0 ? a : [",", .. a]), .. t.Skip(end)];
        List<string> q = [.. t.GetRange(from, fe - from), "WHERE", alias, ".", "rowid", "=", "T__", ".", "rowid"];
        if (where >= 0) q.AddRange(["AND", "(", .. t.Skip(where + 1), ")"]);
        List<string> o = ["UPDATE", table, "AS", "T__", "SET"];
        foreach (var a in sets) o.AddRange([.. a.Take(2), "(", "SELECT", .. a.Skip(2), .. q, "LIMIT", "1", ")", ","]);
        o[^1] = "WHERE";
        return [.. o, "EXISTS", "(", "SELECT", "1", .. q, ")"];
    }

    // DELETE x FROM <joins> WHERE ... becomes DELETE FROM table WHERE rowid IN (SELECT x.rowid FROM <joins> WHERE ...).
    public static List<string> DeleteFrom(List<string> t)
    {
        int p = t.Count > 1 && Is(t[1], "FROM") ? 2 : 1;
        while (p + 2 < t.Count && t[p + 1] == ".") p += 2;
        if (p + 1 < t.Count && Is(t[p + 1], "FROM"))
        {
            var (table, alias) = Target(t, p + 1, t.Count, t[p]);
            return ["DELETE", "FROM", table ?? t[p], "WHERE", "rowid", "IN", "(", "SELECT", alias ?? t[p], ".", "rowid", .. t.Skip(p + 1), ")"];
        }
        return p == 1 ? ["DELETE", "FROM", .. t.Skip(1)] : t;
    }
}

// T-SQL's functions, registered on each SQLite connection under the names the rewrite gives them.
static class Funcs
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly string[] DateFormats = { "yyyyMMdd", "yyyy/MM/dd", "yyyy-MM-dd", "yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy/MM/dd HH:mm", "yyyy/M/d", "yyyy/M/d H:mm:ss", "yyyyMMdd HH:mm:ss" };

    public static string Fmt(DateTime d) => d.ToString(d.Millisecond == 0 ? "yyyy/MM/dd HH:mm:ss" : "yyyy/MM/dd HH:mm:ss.fff", Inv);
    static object N(object o) => o is DBNull ? null : o;
    public static string Str(object o) => o switch { null or DBNull => null, double d => d.ToString(Inv), IFormattable f => f.ToString(null, Inv), byte[] b => System.Convert.ToHexString(b), _ => o.ToString() };

    public static bool Date(object v, out DateTime d)
    {
        d = new DateTime(1900, 1, 1);
        string s = Str(N(v))?.Trim();
        return s == "" || s != null && (DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.None, out d) || DateTime.TryParse(s, Inv, DateTimeStyles.None, out d));
    }

    public static bool Num(object v, out decimal n)
    {
        n = 0;
        try
        {
            switch (N(v))
            {
                case long l: n = l; return true;
                case double d: n = (decimal)d; return true;
                case string s: return decimal.TryParse(s.Trim(), NumberStyles.Float, Inv, out n);
                default: return false;
            }
        }
        catch (OverflowException) { return false; }
    }

    static object Number(decimal d, bool integral) => integral && d == decimal.Truncate(d) && Math.Abs(d) <= long.MaxValue ? (long)d : (double)d;

    static object Add(object a, object b)
    {
        a = N(a); b = N(b);
        if (a == null || b == null) return null;
        if (a is string sa && b is string sb) return sa + sb;
        if (a is long x && b is long y) { try { return checked(x + y); } catch (OverflowException) { return (double)x + y; } }
        if (a is double || b is double) { if (Num(a, out var p) && Num(b, out var q)) return (a is double ? (double)a : (double)p) + (b is double ? (double)b : (double)q); }
        // A number meeting a string that does not parse as one is concatenated here, where SQL
        // Server raises a conversion error.
        return Num(a, out var m) && Num(b, out var k) ? Number(m + k, a is not double && b is not double) : Str(a) + Str(b);
    }

    static object Convert(object type, object v, object style)
    {
        v = N(v);
        if (v == null) return null;
        string t = ((string)type).ToUpperInvariant(), b = t.Split('(')[0];
        var args = t.Contains('(') ? t[(t.IndexOf('(') + 1)..t.IndexOf(')')].Split(',') : [];
        int len = args.Length > 0 && int.TryParse(args[0], out int l) ? l : 30;
        if (b.Contains("CHAR") || b.EndsWith("TEXT"))
        {
            string s = Str(v);
            if (N(style) != null && v is string && Date(v, out var d))
                s = d.ToString(System.Convert.ToInt32(style) switch { 112 => "yyyyMMdd", 111 => "yyyy/MM/dd", 120 => "yyyy-MM-dd HH:mm:ss", 121 => "yyyy-MM-dd HH:mm:ss.fff", 23 => "yyyy-MM-dd", 108 => "HH:mm:ss", 102 => "yyyy.MM.dd", 101 => "MM/dd/yyyy", 103 => "dd/MM/yyyy", _ => "yyyy/MM/dd HH:mm:ss" }, Inv);
            if (s.Length > len && !(args.Length > 0 && args[0] == "MAX")) s = s[..len];
            return b is "CHAR" or "NCHAR" ? s.PadRight(len) : s;
        }
        if (b.Contains("DATE") || b.Contains("TIME"))
        {
            if (!Date(v, out var d)) throw new InvalidOperationException($"Conversion failed when converting date and/or time from character string '{v}'.");
            return Fmt(b == "DATE" ? d.Date : d);
        }
        if (!Num(v, out var n)) throw new InvalidOperationException($"Conversion failed when converting the value '{v}' to data type {t}.");
        // Integer targets take any value that fits a long, so a value too large for int gives no
        // arithmetic overflow error as it would in SQL Server.
        if (b.Contains("INT") || b == "BIT") return b == "BIT" ? (n != 0 ? 1L : 0L) : (long)decimal.Truncate(n);
        if (b is "DECIMAL" or "NUMERIC" or "MONEY" or "SMALLMONEY")
        {
            int scale = args.Length > 1 ? int.Parse(args[1]) : b.Contains("MONEY") ? 4 : 0;
            return Number(Math.Round(n, scale, MidpointRounding.AwayFromZero), scale == 0);
        }
        return (double)n;
    }

    static object Round(object v, object places, object trunc)
    {
        if (!Num(v, out var n) || !Num(places, out var p)) return null;
        decimal f = (decimal)Math.Pow(10, (double)-p), q = n / f;
        q = Num(trunc, out var tr) && tr != 0 ? decimal.Truncate(q) : Math.Round(q, MidpointRounding.AwayFromZero);
        return Number(q * f, N(v) is long);
    }

    static object DatePart(object part, object v)
    {
        if (!Date(v, out var d) || N(v) == null) return null;
        return (long)(((string)part).ToLowerInvariant() switch
        {
            "year" or "yy" or "yyyy" => d.Year, "quarter" or "qq" or "q" => (d.Month + 2) / 3, "month" or "mm" or "m" => d.Month,
            "dayofyear" or "dy" or "y" => d.DayOfYear, "weekday" or "dw" => (int)d.DayOfWeek + 1, "hour" or "hh" => d.Hour,
            "minute" or "mi" or "n" => d.Minute, "second" or "ss" or "s" => d.Second, "millisecond" or "ms" => d.Millisecond, _ => d.Day,
        });
    }

    static object DateAdd(object part, object n, object v)
    {
        if (!Date(v, out var d) || N(v) == null || !Num(n, out var k)) return null;
        int i = (int)k;
        // Any unrecognised part adds days, where SQL Server rejects an invalid datepart.
        return Fmt(((string)part).ToLowerInvariant() switch
        {
            "year" or "yy" or "yyyy" => d.AddYears(i), "quarter" or "qq" or "q" => d.AddMonths(3 * i), "month" or "mm" or "m" => d.AddMonths(i),
            "week" or "wk" or "ww" => d.AddDays(7 * i), "hour" or "hh" => d.AddHours(i), "minute" or "mi" or "n" => d.AddMinutes(i),
            "second" or "ss" or "s" => d.AddSeconds(i), "millisecond" or "ms" => d.AddMilliseconds(i), _ => d.AddDays(i),
        });
    }

    static object DateDiff(object part, object a, object b)
    {
        if (!Date(a, out var x) || !Date(b, out var y) || N(a) == null || N(b) == null) return null;
        return ((string)part).ToLowerInvariant() switch
        {
            "year" or "yy" or "yyyy" => (long)(y.Year - x.Year), "quarter" or "qq" or "q" => (long)((y.Year - x.Year) * 4 + (y.Month - 1) / 3 - (x.Month - 1) / 3),
            "month" or "mm" or "m" => (long)((y.Year - x.Year) * 12 + y.Month - x.Month), "week" or "wk" or "ww" => (long)((y.Date - x.Date).Days / 7),
            "hour" or "hh" => (long)(y.Date.AddHours(y.Hour) - x.Date.AddHours(x.Hour)).TotalHours,
            "minute" or "mi" or "n" => (long)Math.Floor(y.Subtract(TimeSpan.FromSeconds(y.Second + y.Millisecond / 1000.0)).Subtract(x.Subtract(TimeSpan.FromSeconds(x.Second + x.Millisecond / 1000.0))).TotalMinutes),
            "second" or "ss" or "s" => (long)(y.AddMilliseconds(-y.Millisecond) - x.AddMilliseconds(-x.Millisecond)).TotalSeconds,
            _ => (long)(y.Date - x.Date).Days,
        };
    }

    static object CharIndex(object find, object s, object start)
    {
        string f = Str(N(find)), h = Str(N(s));
        if (f == null || h == null) return null;
        int from = Math.Max(0, (Num(start, out var st) ? (int)st : 1) - 1);
        // The search always ignores case, where SQL Server follows the collation of its arguments.
        return from > h.Length ? 0L : (long)(h.IndexOf(f, from, StringComparison.OrdinalIgnoreCase) + 1);
    }

    static object Side(object s, object n, bool left)
    {
        string v = Str(N(s));
        if (v == null || !Num(n, out var k)) return null;
        int c = Math.Clamp((int)k, 0, v.Length);
        return left ? v[..c] : v[^c..];
    }

    public static void Register(SqliteConnection c)
    {
        c.CreateFunction<object, object, object>("T_ADD", Add, true);
        c.CreateFunction("T_GETDATE", () => Fmt(DateTime.Now));
        c.CreateFunction<object, object>("T_LEN", a => Str(N(a)) is string s ? (long)s.TrimEnd(' ').Length : null, true);
        c.CreateFunction<object, object, object>("T_LEFT", (s, n) => Side(s, n, true), true);
        c.CreateFunction<object, object, object>("T_RIGHT", (s, n) => Side(s, n, false), true);
        c.CreateFunction<object, object, object>("T_CHARINDEX", (f, s) => CharIndex(f, s, null), true);
        c.CreateFunction<object, object, object, object>("T_CHARINDEX", CharIndex, true);
        c.CreateFunction<object, object>("T_SPACE", n => Num(n, out var k) ? new string(' ', Math.Max(0, (int)k)) : null, true);
        c.CreateFunction<object, object>("T_YEAR", v => DatePart("year", v), true);
        c.CreateFunction<object, object>("T_MONTH", v => DatePart("month", v), true);
        c.CreateFunction<object, object>("T_DAY", v => DatePart("day", v), true);
        c.CreateFunction<object, object, object>("T_DATEPART", DatePart, true);
        c.CreateFunction<object, object, object, object>("T_DATEADD", DateAdd, true);
        c.CreateFunction<object, object, object, object>("T_DATEDIFF", DateDiff, true);
        c.CreateFunction<object, object, object>("T_CONVERT", (t, v) => Convert(t, v, null), true);
        c.CreateFunction<object, object, object, object>("T_CONVERT", Convert, true);
        c.CreateFunction<object, object, object>("T_CAST", (v, t) => Convert(t, v, null), true);
        c.CreateFunction<object, object, object>("T_ROUND", (v, p) => Round(v, p, null), true);
        c.CreateFunction<object, object, object, object>("T_ROUND", Round, true);
        using var cmd = c.CreateCommand();
        // These views expose only names and ids, plus xtype U or V in sysobjects, a small part of
        // the columns of SQL Server's catalog views, and the ids are SQLite rowids of
        // sqlite_master.
        cmd.CommandText = """
            CREATE TEMP VIEW sys_tables AS SELECT name, rowid AS object_id FROM main.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%';
            CREATE TEMP VIEW sys_columns AS SELECT m.rowid AS object_id, p.name AS name FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table';
            CREATE TEMP VIEW sysobjects AS SELECT rowid AS id, name, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%';
            CREATE TEMP VIEW syscolumns AS SELECT object_id AS id, name FROM sys_columns;
            """;
        cmd.ExecuteNonQuery();
    }
}
