// Stands in for: Microsoft SQL Server's T-SQL dialect. Tokenizes T-SQL and rewrites an expression or statement
// into SQLite's dialect ([names], TOP, ISNULL, GETDATE, LEN, CONVERT/CAST, + on strings, dbo. prefixes,
// sys.* / INFORMATION_SCHEMA, OBJECT_ID, NOLOCK hints, OFFSET/FETCH, COLLATE).
using System.Text;

namespace SqlServerStandIn;

/// <summary>
/// Splits T-SQL text into tokens, nests parenthesized groups, rewrites the tree token by token into
/// SQLite syntax, and renders it back to text; Translate runs Nest, Transform and Render in that
/// order.
/// </summary>
public enum TK { Word, Quoted, Str, Num, Var, Op, Raw, Group }

public sealed class Tok
{
    public TK Kind; public string Text; public List<Tok> Items; // Items: contents of a ( ) group
    public Tok(TK k, string t) { Kind = k; Text = t; }
    public string U => Kind == TK.Word ? Text.ToUpperInvariant() : "";
    public bool Is(string kw) => Kind == TK.Word && string.Equals(Text, kw, StringComparison.OrdinalIgnoreCase);
    public bool IsOp(string o) => Kind == TK.Op && Text == o;
    public bool IsName => Kind == TK.Word || Kind == TK.Quoted;
    public override string ToString() => Kind == TK.Group ? "(" + Sql.Render(Items) + ")" : Text;
}

public static class Sql
{
    public static List<Tok> Tokenize(string s)
    {
        var r = new List<Tok>(); int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            // A block comment ends at its first closing marker, so a nested comment, which SQL
            // Server allows, ends early here.
            if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
            if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
            if (c == '\'')
            {
                var sb = new StringBuilder(); i++;
                while (i < n) { if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                r.Add(new Tok(TK.Str, sb.ToString())); continue;
            }
            if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                while (i < n) { if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                r.Add(new Tok(TK.Quoted, sb.ToString())); continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                r.Add(new Tok(TK.Num, s.Substring(st, i - st))); continue;
            }
            if (c == '@')
            {
                int st = i; i++; if (i < n && s[i] == '@') i++;
                while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
                r.Add(new Tok(TK.Var, s.Substring(st, i - st))); continue;
            }
            if (char.IsLetter(c) || c == '_' || c == '#')
            {
                int st = i; while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
                r.Add(new Tok(TK.Word, s.Substring(st, i - st))); continue;
            }
            string two = i + 1 < n ? s.Substring(i, 2) : "";
            if (two is "<=" or ">=" or "<>" or "!=" or "!<" or "!>" or "+=" or "-=" or "*=" or "/=" or "||") { r.Add(new Tok(TK.Op, two)); i += 2; continue; }
            r.Add(new Tok(TK.Op, c.ToString())); i++;
        }
        return r;
    }

    /// <summary>Nests ( ) into Group tokens.</summary>
    public static List<Tok> Nest(List<Tok> flat)
    {
        int i = 0; var res = NestAt(flat, ref i); return res;
    }
    static List<Tok> NestAt(List<Tok> f, ref int i)
    {
        var r = new List<Tok>();
        while (i < f.Count)
        {
            var t = f[i++];
            if (t.IsOp("(")) { var g = new Tok(TK.Group, "()") { Items = NestAt(f, ref i) }; r.Add(g); }
            else if (t.IsOp(")")) return r;
            else r.Add(t);
        }
        return r;
    }

    public static string Quote(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";
    public static string Lit(string s) => "'" + s.Replace("'", "''") + "'";

    static readonly HashSet<string> Reserved = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT","FROM","WHERE","AND","OR","NOT","AS","ON","JOIN","INNER","LEFT","RIGHT","OUTER","CROSS","FULL","ORDER","BY","GROUP","HAVING",
        "UNION","ALL","DISTINCT","INSERT","INTO","VALUES","UPDATE","SET","DELETE","CREATE","TABLE","DROP","ALTER","ADD","NULL","IS","IN","LIKE",
        "BETWEEN","EXISTS","CASE","WHEN","THEN","ELSE","END","ASC","DESC","LIMIT","OFFSET","PRIMARY","KEY","DEFAULT","UNIQUE","INDEX","CONSTRAINT",
        "REFERENCES","FOREIGN","CHECK","COLUMN","VIEW","TEMP","IF","CAST","COLLATE","ESCAPE","EXCEPT","INTERSECT","WITH","AUTOINCREMENT","INTEGER",
        "TEXT","REAL","BLOB","NUMERIC","TRIGGER","RENAME","TO","USING","NATURAL","GLOB","REGEXP","MATCH","ISNULL","NOTNULL","REPLACE","ABORT",
        "FAIL","IGNORE","ROLLBACK","COMMIT","BEGIN","TRANSACTION","RETURNING","ROWS","RANGE","OVER","PARTITION","FILTER","WINDOW","CURRENT_TIMESTAMP",
        "CURRENT_DATE","CURRENT_TIME","TRUE","FALSE","NOTHING","DO","CONFLICT","ANALYZE","ATTACH","DETACH","PRAGMA","VACUUM","EXPLAIN","QUERY","PLAN",
        "IMMEDIATE","EXCLUSIVE","DEFERRED","WITHOUT","ROWID","STRICT","GENERATED","ALWAYS","STORED","VIRTUAL","RECURSIVE","MATERIALIZED","FIRST","LAST","NULLS"
    };

    public static string Render(List<Tok> toks)
    {
        var sb = new StringBuilder();
        Tok prev = null;
        foreach (var t in toks)
        {
            bool glue = prev != null && (prev.IsOp(".") || t.IsOp(".") || t.IsOp(",") || (t.Kind == TK.Group && prev.Kind is TK.Word or TK.Raw && !Reserved.Contains(prev.Text)));
            if (prev != null && !glue) sb.Append(' ');
            switch (t.Kind)
            {
                case TK.Group: sb.Append('(').Append(Render(t.Items)).Append(')'); break;
                case TK.Quoted: sb.Append(Quote(t.Text)); break;
                case TK.Str: sb.Append(Lit(t.Text)); break;
                case TK.Word: sb.Append(t.Text.StartsWith("#") ? Quote(t.Text) : t.Text); break;
                case TK.Var: sb.Append(t.Text.StartsWith("@@") ? t.Text : t.Text.ToLowerInvariant()); break;
                default: sb.Append(t.Text); break;
            }
            prev = t;
        }
        return sb.ToString();
    }

    /// <summary>Splits a list at top-level commas.</summary>
    public static List<List<Tok>> SplitCommas(List<Tok> l)
    {
        var r = new List<List<Tok>> { new() };
        foreach (var t in l) { if (t.IsOp(",")) r.Add(new()); else r[^1].Add(t); }
        return r;
    }

    public static Tok Raw(string s) => new(TK.Raw, s);

    // ---------------------------------------------------------------- translation
    public sealed class Ctx
    {
        public string Database; public Func<string, bool> IsDatabase; public HashSet<string> Attach = new(StringComparer.OrdinalIgnoreCase);
        public Func<string> DatabasesQuery; public Func<string, bool> IsDateColumn;
        public Func<string, string> LinkedDatabase; // the database here that a linked server name reaches, or null
    }

    public static string Translate(List<Tok> flat, Ctx ctx) => Render(Transform(Nest(flat), ctx));

    static readonly HashSet<string> Boundary = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT","FROM","WHERE","AND","OR","NOT","AS","THEN","ELSE","WHEN","END","CASE","ON","JOIN","SET","VALUES","LIKE","IN","IS",
        "BETWEEN","ORDER","GROUP","BY","HAVING","UNION","ALL","DISTINCT","INTO","LIMIT","INNER","LEFT","RIGHT","OUTER","CROSS","WITH",
        "RETURN","PRINT","DESC","ASC","EXISTS","TOP","IF","BEGIN","ESCAPE","OFFSET","ROWS","FETCH","UPDATE","INSERT","DELETE","EXCEPT","INTERSECT","NULL" };

    static bool IsOperand(Tok t) => t.Kind switch
    {
        TK.Word => !Boundary.Contains(t.Text) || t.Is("NULL"),
        TK.Op => false,
        _ => true
    };

    public static List<Tok> Transform(List<Tok> l, Ctx ctx)
    {
        foreach (var t in l) if (t.Kind == TK.Group) t.Items = Transform(t.Items, ctx);
        DateLiterals(l, ctx);
        var r = new List<Tok>();
        for (int i = 0; i < l.Count; i++)
        {
            var t = l[i];
            Tok Nx(int k) => i + k < l.Count ? l[i + k] : null;
            // hints and collations
            if (t.Is("WITH") && Nx(1)?.Kind == TK.Group && Nx(1).Items.Count > 0 && Nx(1).Items.All(x => x.IsOp(",") || x.Is("NOLOCK") || x.Is("ROWLOCK") || x.Is("UPDLOCK") || x.Is("READPAST") || x.Is("HOLDLOCK") || x.Is("TABLOCK") || x.Is("NOWAIT"))) { i++; continue; }
            if (t.Kind == TK.Group && t.Items.Count == 1 && (t.Items[0].Is("NOLOCK") || t.Items[0].Is("ROWLOCK") || t.Items[0].Is("UPDLOCK"))) continue;
            // COLLATE and its collation name are dropped, so comparisons and sorts use SQLite's
            // default rather than the collation SQL Server would apply.
            if (t.Is("COLLATE") && Nx(1) != null) { i++; continue; }
            // multi-part names
            if (t.IsName && Nx(1)?.IsOp(".") == true)
            {
                // server.db.schema.b on a linked server that names this machine: db.b here
                if (Nx(2)?.IsName == true && Nx(3)?.IsOp(".") == true && Nx(4)?.IsName == true && Nx(5)?.IsOp(".") == true && Nx(6)?.IsName == true && ctx.LinkedDatabase?.Invoke(t.Text) != null)
                { AddObject(r, Nx(2).Text, Nx(6), ctx); i += 6; continue; }
                // a..b / a.dbo.b / a.sys.b
                if (Nx(2)?.IsOp(".") == true && Nx(3)?.IsName == true) { AddObject(r, t.Text, Nx(3), ctx); i += 3; continue; }
                if (Nx(2)?.IsName == true && Nx(3)?.IsOp(".") == true && Nx(4)?.IsName == true)
                {
                    var schema = Nx(2).Text;
                    if (schema.Equals("sys", StringComparison.OrdinalIgnoreCase) || schema.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)) { r.Add(SysName(schema, Nx(4).Text, ctx)); i += 4; continue; }
                    if (schema.Equals("dbo", StringComparison.OrdinalIgnoreCase) || ctx.IsDatabase(t.Text)) { AddObject(r, t.Text, Nx(4), ctx); i += 4; continue; }
                }
                if (Nx(2)?.IsName == true)
                {
                    if (t.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase)) { r.Add(Nx(2)); i += 2; continue; }
                    if (t.Text.Equals("sys", StringComparison.OrdinalIgnoreCase) || t.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)) { r.Add(SysName(t.Text, Nx(2).Text, ctx)); i += 2; continue; }
                }
            }
            if (t.Kind == TK.Word && t.Text.StartsWith("sys", StringComparison.OrdinalIgnoreCase) && (t.Is("sysobjects") || t.Is("syscolumns") || t.Is("sysdatabases")))
            { r.Add(SysName("sys", t.Text.Substring(3) == "databases" ? "databases" : t.Text.Substring(3), ctx)); continue; }
            // functions
            if (t.Kind == TK.Word && Nx(1)?.Kind == TK.Group)
            {
                var g = Nx(1); var args = SplitCommas(g.Items);
                string fn = t.U; Tok rep = null;
                switch (fn)
                {
                    case "ISNULL": rep = Raw("IFNULL(" + Render(g.Items) + ")"); break;
                    case "LEN": rep = Raw("tsql_len(" + Render(g.Items) + ")"); break;
                    // SQLite's length() counts characters of text, while SQL Server's DATALENGTH
                    // counts bytes, so nvarchar values do not give SQL Server's figure.
                    case "DATALENGTH": rep = Raw("length(" + Render(g.Items) + ")"); break;
                    case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": rep = Raw("strftime('%Y-%m-%d %H:%M:%f','now','localtime')"); break;
                    case "GETUTCDATE": case "SYSUTCDATETIME": rep = Raw("strftime('%Y-%m-%d %H:%M:%f','now')"); break;
                    case "NEWID": rep = Raw("tsql_newid()"); break;
                    case "SUBSTRING": rep = Raw("substr(" + Render(g.Items) + ")"); break;
                    case "LEFT": case "RIGHT": case "CHARINDEX": case "ISNUMERIC": case "REPLICATE": case "SPACE": case "STR": case "CONCAT": case "FORMAT":
                    case "YEAR": case "MONTH": case "DAY": case "EOMONTH": case "PATINDEX": case "STUFF": case "REVERSE": case "SQUARE": case "FLOOR": case "CEILING": case "POWER": case "SIGN":
                        rep = Raw("tsql_" + fn.ToLowerInvariant() + "(" + Render(g.Items) + ")"); break;
                    case "DATEADD": case "DATEDIFF": case "DATEPART": case "DATENAME":
                        rep = Raw("tsql_" + fn.ToLowerInvariant() + "(" + Lit(Render(args[0]).Trim('\'')) + (args.Count > 1 ? "," + string.Join(",", args.Skip(1).Select(Render)) : "") + ")"); break;
                    case "CONVERT": case "TRY_CONVERT":
                        rep = Raw("tsql_convert(" + Lit(Render(args[0])) + "," + Render(args[1]) + (args.Count > 2 ? "," + Render(args[2]) : "") + ")"); break;
                    case "CAST": case "TRY_CAST":
                        {
                            int a = g.Items.FindLastIndex(x => x.Is("AS"));
                            if (a > 0) rep = Raw("tsql_convert(" + Lit(Render(g.Items.Skip(a + 1).ToList())) + "," + Render(g.Items.Take(a).ToList()) + ")");
                            break;
                        }
                    case "OBJECT_ID":
                        rep = Raw("(SELECT id FROM sys_objects WHERE name = tsql_objname(" + Render(args[0]) + ") COLLATE NOCASE)"); break;
                    // The argument is ignored and the current database is always returned, whereas
                    // SQL Server returns the name of the database with the given id.
                    case "DB_NAME": rep = Raw(Lit(ctx.Database)); break;
                    case "SCOPE_IDENTITY": rep = Raw("last_insert_rowid()"); break;
                    case "IDENT_CURRENT": rep = Raw("(SELECT seq FROM sqlite_sequence WHERE name = tsql_objname(" + Render(args[0]) + ") COLLATE NOCASE)"); break;
                    // These always give 'sa', whatever the login, host or application, where SQL
                    // Server reports the actual ones.
                    case "USER_NAME": case "SUSER_SNAME": case "SUSER_NAME": case "HOST_NAME": case "APP_NAME": rep = Raw("'sa'"); break;
                    case "OPENQUERY":
                        {
                            var db = args.Count == 2 && args[1].Count == 1 && args[1][0].Kind == TK.Str ? ctx.LinkedDatabase?.Invoke(args[0][0].Text) : null;
                            if (db != null) rep = Raw("(" + Translate(InDatabase(Tokenize(args[1][0].Text), db), ctx) + ")");
                            break;
                        }
                    // The third argument is dropped, so a nonzero one, which makes SQL Server
                    // truncate, still rounds here.
                    case "ROUND": if (args.Count == 3) rep = Raw("round(" + Render(args[0]) + "," + Render(args[1]) + ")"); break;
                }
                if (rep != null) { r.Add(rep); i++; continue; }
            }
            if (t.Kind == TK.Var && t.Text.StartsWith("@@"))
            {
                switch (t.Text.ToUpperInvariant())
                {
                    case "@@IDENTITY": r.Add(Raw("last_insert_rowid()")); continue;
                    // @@VERSION, @@SERVERNAME and @@SPID give fixed values, and @@ERROR is always
                    // 0 rather than the number of the last statement's error as in SQL Server.
                    case "@@VERSION": r.Add(Raw("'Microsoft SQL Server 2019 (stand-in on SQLite)'")); continue;
                    case "@@SERVERNAME": r.Add(Raw("'127.0.0.1'")); continue;
                    case "@@SPID": r.Add(Raw("51")); continue;
                    case "@@ERROR": r.Add(Raw("0")); continue;
                    default: r.Add(new Tok(TK.Var, "@" + t.Text.Substring(2).ToLowerInvariant() + "__sys")); continue;
                }
            }
            r.Add(t);
        }
        TopToLimit(r);
        OffsetFetch(r);
        CollapseCase(r);
        PlusChains(r);
        return r;
    }

    static readonly HashSet<string> Comparisons = new() { "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>" };

    /// <summary>A 'yyyyMMdd' literal compared with a date column (col op 'lit', 'lit' op col, col BETWEEN 'lit' AND 'lit') is
    /// that date, as SQL Server converts it to the column's type: it takes the text form date columns keep.</summary>
    static void DateLiterals(List<Tok> l, Ctx ctx)
    {
        if (ctx.IsDateColumn == null) return;
        for (int i = 0; i < l.Count; i++)
        {
            if (l[i].Kind != TK.Str || l[i].Text.Length != 8 || !DateTime.TryParseExact(l[i].Text, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out var d)) continue;
            Tok Col(int k) => k >= 0 && k < l.Count && l[k].IsName ? l[k] : null;
            var col = i >= 2 && l[i - 1].Kind == TK.Op && Comparisons.Contains(l[i - 1].Text) ? Col(i - 2)
                : i + 2 < l.Count && l[i + 1].Kind == TK.Op && Comparisons.Contains(l[i + 1].Text) ? Col(i + 2)
                : i >= 2 && l[i - 1].Is("BETWEEN") ? Col(i - 2)
                : i >= 4 && l[i - 1].Is("AND") && l[i - 3].Is("BETWEEN") ? Col(i - 4) : null;
            if (col != null && ctx.IsDateColumn(col.Text)) l[i] = new Tok(TK.Str, Functions.DateText(d));
        }
    }

    /// <summary>CASE … END becomes one operand (its branches rewritten first), so that + around it is seen.</summary>
    static void CollapseCase(List<Tok> r)
    {
        for (int i = 0; i < r.Count; i++)
        {
            if (!r[i].Is("CASE")) continue;
            int depth = 0, e = -1;
            for (int k = i; k < r.Count; k++)
            {
                if (r[k].Is("CASE")) depth++;
                else if (r[k].Is("END") && --depth == 0) { e = k; break; }
            }
            if (e < 0) return;
            var inner = r.GetRange(i + 1, e - i - 1);
            CollapseCase(inner); PlusChains(inner);
            r.RemoveRange(i, e - i + 1);
            r.Insert(i, Raw("CASE " + Render(inner) + " END"));
        }
    }

    static Tok SysName(string schema, string name, Ctx ctx)
    {
        if (schema.Equals("sys", StringComparison.OrdinalIgnoreCase) && name.Equals("databases", StringComparison.OrdinalIgnoreCase))
            return Raw("(" + ctx.DatabasesQuery() + ")");
        return new Tok(TK.Word, (schema.Equals("sys", StringComparison.OrdinalIgnoreCase) ? "sys" : "INFORMATION_SCHEMA") + "_" + name.ToLowerInvariant());
    }

    static void AddObject(List<Tok> r, string db, Tok obj, Ctx ctx)
    {
        if (db.Equals("tempdb", StringComparison.OrdinalIgnoreCase) || db.Equals(ctx.Database, StringComparison.OrdinalIgnoreCase) || !ctx.IsDatabase(db)) { r.Add(obj); return; }
        ctx.Attach.Add(db);
        r.Add(new Tok(TK.Quoted, db)); r.Add(new Tok(TK.Op, ".")); r.Add(obj);
    }

    /// <summary>The query of an OPENQUERY with its tables (FROM/JOIN name, schema.name, .name) named in that database.</summary>
    static List<Tok> InDatabase(List<Tok> l, string db)
    {
        var r = new List<Tok>();
        for (int i = 0; i < l.Count; i++)
        {
            r.Add(l[i]);
            if (!l[i].Is("FROM") && !l[i].Is("JOIN")) continue;
            int k = i + 1;
            if (k < l.Count && l[k].IsOp(".")) k++;
            else if (k + 2 < l.Count && l[k].IsName && l[k + 1].IsOp(".") && l[k + 2].IsName) k += 2;
            if (k >= l.Count || !l[k].IsName || (k + 1 < l.Count && l[k + 1].IsOp("."))) continue;
            r.AddRange(new[] { new Tok(TK.Quoted, db), new Tok(TK.Op, "."), new Tok(TK.Word, "dbo"), new Tok(TK.Op, "."), l[k] });
            i = k;
        }
        return r;
    }

    static void TopToLimit(List<Tok> r)
    {
        for (int i = 0; i < r.Count; i++)
        {
            if (!r[i].Is("TOP") || i == 0) continue;
            int s = i - 1; if (r[s].Is("DISTINCT") || r[s].Is("ALL")) s--;
            if (s < 0 || !(r[s].Is("SELECT") || r[s].Is("UPDATE") || r[s].Is("DELETE"))) continue;
            var n = r[i + 1]; int cnt = 2;
            // PERCENT and WITH TIES are removed, so TOP 10 PERCENT yields 10 rows and tied rows
            // are not added, unlike SQL Server.
            if (i + 2 < r.Count && r[i + 2].Is("PERCENT")) cnt++;
            if (i + cnt + 1 < r.Count && r[i + cnt].Is("WITH") && r[i + cnt + 1].Is("TIES")) cnt += 2;
            r.RemoveRange(i, cnt);
            // TOP on UPDATE or DELETE is removed without adding any limit, so every matching row
            // is changed, whereas SQL Server stops after n rows.
            if (!r[s].Is("SELECT")) continue;
            // LIMIT goes at the end of this SELECT (before a following UNION at this level)
            int end = r.Count;
            for (int k = i; k < r.Count; k++) if (r[k].Is("UNION") || r[k].Is("EXCEPT") || r[k].Is("INTERSECT")) { end = k; break; }
            r.Insert(end, Raw("LIMIT " + (n.Kind == TK.Group ? Render(n.Items) : n.Text)));
        }
    }

    static void OffsetFetch(List<Tok> r)
    {
        int o = r.FindIndex(t => t.Is("OFFSET"));
        if (o < 0 || o + 2 >= r.Count || !(r[o + 2].Is("ROWS") || r[o + 2].Is("ROW"))) return;
        string off = r[o + 1].ToString(); string lim = "-1"; int end = o + 3;
        if (end < r.Count && r[end].Is("FETCH")) { lim = r[end + 2].ToString(); end += 5; }
        r.RemoveRange(o, Math.Min(end, r.Count) - o);
        r.Insert(o, Raw("LIMIT " + lim + " OFFSET " + off));
    }

    static bool BinaryAt(List<Tok> r, int i) => i > 0 && IsOperand(r[i - 1]);
    static bool IsChainOp(List<Tok> r, int i) => i < r.Count && (r[i].IsOp("+") || r[i].IsOp("-")) && BinaryAt(r, i);

    static void PlusChains(List<Tok> r)
    {
        for (int i = 0; i < r.Count; i++)
        {
            if (!r[i].IsOp("+") || !BinaryAt(r, i)) continue;
            int st = i - 1;
            while (st > 0 && IsOperandPart(r, st - 1)) st--;
            // chain of operands
            var parts = new List<(string op, string text)>();
            parts.Add(("", Render(r.GetRange(st, i - st))));
            int k = i;
            while (IsChainOp(r, k))
            {
                string op = r[k].Text; int e = k + 1;
                if (e < r.Count && (r[e].IsOp("-") || r[e].IsOp("+"))) e++;
                while (e < r.Count && IsOperandPart(r, e)) e++;
                parts.Add((op, Render(r.GetRange(k + 1, e - k - 1))));
                k = e;
            }
            string acc = parts[0].text;
            foreach (var (op, text) in parts.Skip(1)) acc = op == "+" ? "tsql_add(" + acc + "," + text + ")" : "(" + acc + " - " + text + ")";
            r.RemoveRange(st, k - st);
            r.Insert(st, Raw(acc));
            i = st;
        }
    }
    static bool IsOperandPart(List<Tok> r, int i)
    {
        var t = r[i];
        if (t.Kind == TK.Op) return t.Text is "*" or "/" or "%" or "." || ((t.Text is "-" or "+") && !BinaryAt(r, i) && i + 1 < r.Count && IsOperand(r[i + 1]) && i > 0 && (r[i - 1].IsOp("*") || r[i - 1].IsOp("/") || r[i - 1].IsOp("%")));
        return IsOperand(t);
    }
}
