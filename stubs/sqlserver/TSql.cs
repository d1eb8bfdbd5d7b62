// Stand-in for SQL Server's T-SQL front end: turns the T-SQL the program sends (and the shipped schema script)
// into SQLite statements. Token-level rewrites only; string literals are never touched except date literals.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

enum T { Word, Str, Brk, Num, Param, Op, Raw }

sealed class Tok
{
    public string Ws, Text; public T Type;
    public Tok(string ws, string text, T type) { Ws = ws; Text = text; Type = type; }
    public bool Is(string w) => (Type == T.Word || Type == T.Op) && string.Equals(Text, w, StringComparison.OrdinalIgnoreCase);
    public string Name => Type == T.Brk ? Text.Substring(1, Text.Length - 2).Replace("]]", "]") : Text;
    public override string ToString() => Ws + Text;
}

/// <summary>One statement ready for SQLite, or a command the stand-in answers itself.</summary>
sealed class Stmt
{
    public string Kind;            // first keyword: SELECT, INSERT, UPDATE, DELETE, CREATE, BACKUP, RESTORE, SET, ...
    public string Sql;             // SQLite text
    public List<Tok> Toks;         // T-SQL tokens (for BACKUP / RESTORE)
    public HashSet<string> DateParams; // parameters compared with or stored into a DATETIME column
}

static class TSql
{
    static readonly HashSet<string> Starters = new(StringComparer.OrdinalIgnoreCase)
        { "SELECT", "INSERT", "UPDATE", "DELETE", "BACKUP", "RESTORE", "CREATE", "DROP", "ALTER", "SET", "USE", "PRINT" };
    static readonly HashSet<string> TextTypes = new(StringComparer.OrdinalIgnoreCase)
        { "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT", "SYSNAME", "XML" };

    public static List<Tok> Lex(string s)
    {
        var list = new List<Tok>(); int i = 0; var ws = new StringBuilder();
        while (i < s.Length)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { ws.Append(c); i++; continue; }
            if (c == '-' && i + 1 < s.Length && s[i + 1] == '-') { while (i < s.Length && s[i] != '\n') i++; ws.Append(' '); continue; }
            if (c == '/' && i + 1 < s.Length && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? s.Length : e + 2; ws.Append(' '); continue; }
            int st = i; T type;
            if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < s.Length && s[i + 1] == '\''))
            {
                if (c != '\'') { i++; st = i; }
                i++;
                while (i < s.Length) { if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') i += 2; else { i++; break; } } else i++; }
                type = T.Str;
            }
            else if (c == '[') { i++; while (i < s.Length) { if (s[i] == ']') { if (i + 1 < s.Length && s[i + 1] == ']') i += 2; else { i++; break; } } else i++; } type = T.Brk; }
            else if (c == '"') { i = s.IndexOf('"', i + 1); i = i < 0 ? s.Length : i + 1; type = T.Brk; }
            else if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
            {
                while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i < s.Length && (s[i] == 'e' || s[i] == 'E') && i + 1 < s.Length && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < s.Length && char.IsDigit(s[i])) i++; }
                type = T.Num;
            }
            else if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
            {
                i++; while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$' || s[i] == '@')) i++;
                type = c == '@' ? T.Param : T.Word;
            }
            else
            {
                i++;
                if (i < s.Length && ((c == '<' && (s[i] == '>' || s[i] == '=')) || (c == '>' && s[i] == '=') || (c == '!' && s[i] == '=') || (c == '|' && s[i] == '|'))) i++;
                type = T.Op;
            }
            string text = s.Substring(st, i - st);
            if (type == T.Brk && text.StartsWith('"')) text = "[" + text.Trim('"') + "]";
            // SQL Server reads "1ORDER" as 1 ORDER; SQLite needs the space.
            if (ws.Length == 0 && type == T.Word && list.Count > 0 && list[^1].Type == T.Num) ws.Append(' ');
            list.Add(new Tok(ws.ToString(), text, type)); ws.Clear();
        }
        return list;
    }

    /// <summary>Splits a batch into statements: on top-level ';' and before a top-level keyword that starts a new statement.</summary>
    public static List<List<Tok>> Split(List<Tok> toks)
    {
        var all = new List<List<Tok>>(); var cur = new List<Tok>(); int depth = 0;
        foreach (var t in toks)
        {
            if (t.Is("(")) depth++; else if (t.Is(")")) depth--;
            if (depth == 0 && t.Is(";")) { if (cur.Count > 0) all.Add(cur); cur = new List<Tok>(); continue; }
            if (depth == 0 && t.Type == T.Word && cur.Count > 0 && Starters.Contains(t.Text) && StartsNew(cur, t)) { all.Add(cur); cur = new List<Tok>(); }
            cur.Add(t);
        }
        if (cur.Count > 0) all.Add(cur);
        return all;
    }

    static bool StartsNew(List<Tok> cur, Tok t)
    {
        var first = cur[0].Text.ToUpperInvariant(); var prev = cur[^1];
        if (prev.Is("UNION") || prev.Is("ALL") || prev.Is("AS") || prev.Is("EXCEPT") || prev.Is("INTERSECT")) return false;
        if (t.Is("SELECT") && first == "INSERT" && !cur.Any(x => x.Is("VALUES"))) return false;
        if (t.Is("SET") && first == "UPDATE") return false;
        if ((t.Is("DROP") || t.Is("SET")) && first == "ALTER") return false;
        if (first == "SET" && cur.Count < 3) return false;
        return true;
    }

    /// <summary>Translates one T-SQL batch into SQLite statements. isDateCol: whether a name is a DATETIME column in the database.</summary>
    public static List<Stmt> Translate(string batch, Func<string, bool> isDateCol, string dbName, IEnumerable<string> databases)
    {
        var res = new List<Stmt>();
        foreach (var st in Split(Lex(batch)))
        {
            var kind = st[0].Text.ToUpperInvariant();
            if (kind is "BACKUP" or "RESTORE" or "SET" or "USE" or "PRINT") { res.Add(new Stmt { Kind = kind, Toks = st }); continue; }
            var t = Common(st, dbName, databases);
            Top(t);
            OrderByNames(t);
            NestedJoins(t);
            var dateParams = Dates(t, isDateCol);
            if (kind == "DELETE") t = DeleteJoin(t);
            if (kind == "CREATE" && t.Count > 1 && t[1].Is("TABLE")) t = CreateTable(t);
            else if (kind == "CREATE") t = t.Where(x => !x.Is("CLUSTERED") && !x.Is("NONCLUSTERED")).ToList();
            if (kind == "INSERT" && t.Count > 1 && !t[1].Is("INTO")) t.Insert(1, new Tok(" ", "INTO", T.Word));
            res.Add(new Stmt { Kind = kind, Sql = string.Concat(t).Trim(), Toks = st, DateParams = dateParams });
        }
        return res;
    }

    // dbo., N'..', ISNULL, SCOPE_IDENTITY(), GETDATE(), '+' beside a literal, INFORMATION_SCHEMA, sys.databases
    static List<Tok> Common(List<Tok> st, string dbName, IEnumerable<string> databases)
    {
        var o = new List<Tok>();
        for (int i = 0; i < st.Count; i++)
        {
            var t = new Tok(st[i].Ws, st[i].Text, st[i].Type);
            Tok Next(int k) => i + k < st.Count ? st[i + k] : null;
            if ((t.Type == T.Word || t.Type == T.Brk) && t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) && Next(1)?.Is(".") == true)
            { i++; if (i + 1 < st.Count) st[i + 1] = new Tok(t.Ws, st[i + 1].Text, st[i + 1].Type); continue; }
            if (t.Type == T.Str && (t.Text[0] == 'N' || t.Text[0] == 'n')) t.Text = t.Text.Substring(1);
            if (t.Type == T.Word && Next(1)?.Is(".") == true && Next(2) is Tok n2)
            {
                string view = null;
                // Only INFORMATION_SCHEMA.TABLES, INFORMATION_SCHEMA.COLUMNS and sys.databases are
                // mapped, each with few columns. COLUMNS reports DATA_TYPE as the lower-cased
                // declared type with its length, such as varchar(50), where SQL Server gives
                // varchar and puts the length in CHARACTER_MAXIMUM_LENGTH.
                if (t.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) && n2.Name.Equals("TABLES", StringComparison.OrdinalIgnoreCase))
                    view = $"(SELECT {Q(dbName)} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')";
                else if (t.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) && n2.Name.Equals("COLUMNS", StringComparison.OrdinalIgnoreCase))
                    view = $"(SELECT {Q(dbName)} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, lower(p.type) AS DATA_TYPE FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%')";
                else if (t.Text.Equals("sys", StringComparison.OrdinalIgnoreCase) && n2.Name.Equals("databases", StringComparison.OrdinalIgnoreCase))
                    view = "(SELECT column1 COLLATE NOCASE AS name FROM (VALUES " + string.Join(",", databases.Select(d => "(" + Q(d) + ")")) + "))";
                if (view != null) { o.Add(new Tok(t.Ws, view, T.Raw)); i += 2; continue; }
            }
            if (t.Is("ISNULL")) t.Text = "IFNULL";
            else if (t.Is("SCOPE_IDENTITY")) t.Text = "last_insert_rowid";
            else if (t.Is("GETDATE") && Next(1)?.Is("(") == true && Next(2)?.Is(")") == true)
            { o.Add(new Tok(t.Ws, "(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))", T.Raw)); i += 2; continue; }
            else if (t.Is("+") && ((o.Count > 0 && o[^1].Type == T.Str) || Next(1)?.Type == T.Str)) t.Text = "||";
            o.Add(t);
        }
        return o;
    }

    static string Q(string s) => "'" + s.Replace("'", "''") + "'";

    // TOP (100) PERCENT dropped; TOP n / TOP (n) / TOP @v -> LIMIT at the end of that SELECT
    static void Top(List<Tok> t)
    {
        for (int i = 0; i < t.Count; i++)
        {
            if (!t[i].Is("SELECT")) continue;
            int j = i + 1;
            if (j < t.Count && (t[j].Is("DISTINCT") || t[j].Is("ALL"))) j++;
            if (j >= t.Count || !t[j].Is("TOP")) continue;
            int k = j + 1; var expr = new List<Tok>();
            if (k < t.Count && t[k].Is("(")) { int d = 0; do { if (t[k].Is("(")) d++; else if (t[k].Is(")")) d--; expr.Add(t[k]); k++; } while (d > 0 && k < t.Count); }
            else if (k < t.Count) expr.Add(t[k++]);
            // Any TOP n PERCENT is dropped and the query returns every row, whereas SQL Server
            // returns n percent of them.
            bool percent = k < t.Count && t[k].Is("PERCENT");
            if (percent) k++;
            if (k < t.Count) t[k] = new Tok(t[j].Ws, t[k].Text, t[k].Type);
            t.RemoveRange(j, k - j);
            if (percent) continue;
            int depth = 0, e = j;
            for (; e < t.Count; e++) { if (t[e].Is("(")) depth++; else if (t[e].Is(")")) { if (depth == 0) break; depth--; } }
            t.Insert(e, new Tok(" ", "LIMIT " + string.Concat(expr).Trim(), T.Raw));
        }
    }

    // ORDER BY NAME where the select list has T.NAME (no alias): SQL Server takes the select-list column, SQLite
    // resolves NAME over the joined tables ("ambiguous column name"); the name is qualified as in the select list.
    static void OrderByNames(List<Tok> t)
    {
        var selects = new Stack<(int depth, int start)>(); int depth = 0;
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].Is("(")) depth++; else if (t[i].Is(")")) depth--;
            if (t[i].Is("SELECT")) { while (selects.Count > 0 && selects.Peek().depth >= depth) selects.Pop(); selects.Push((depth, i + 1)); }
            if (!t[i].Is("ORDER") || i + 1 >= t.Count || !t[i + 1].Is("BY") || selects.Count == 0) continue;
            while (selects.Count > 0 && selects.Peek().depth > depth) selects.Pop();
            if (selects.Count == 0 || selects.Peek().depth != depth) continue;
            // the select list's items, split at top-level commas, up to FROM
            var items = new List<List<Tok>> { new() };
            for (int k = selects.Peek().start, d = 0; k < i && !(d == 0 && t[k].Is("FROM")); k++)
            {
                if (t[k].Is("(")) d++; else if (t[k].Is(")")) d--;
                if (d == 0 && t[k].Is(",")) items.Add(new()); else items[^1].Add(t[k]);
            }
            for (int k = i + 2, d = 0; k < t.Count; k++)
            {
                if (t[k].Is("(")) d++; else if (t[k].Is(")")) { if (d == 0) break; d--; }
                if (d != 0 || t[k].Type is not (T.Word or T.Brk) || !(t[k - 1].Is("BY") || t[k - 1].Is(",")) || (k + 1 < t.Count && t[k + 1].Is("."))) continue;
                var name = t[k].Name;
                if (items.Any(it => it.Count > 1 && it[^1].Type is T.Word or T.Brk && it[^1].Name.Equals(name, StringComparison.OrdinalIgnoreCase) && !it[^2].Is("."))) continue; // an alias
                var col = items.FirstOrDefault(it => it.Count > 2 && it[^2].Is(".") && it[^1].Name.Equals(name, StringComparison.OrdinalIgnoreCase) && it.All(x => x.Type is T.Word or T.Brk || x.Is(".")));
                if (col != null) t[k] = new Tok(t[k].Ws, string.Concat(col).Trim(), T.Raw);
            }
        }
    }

    // A JOIN B JOIN C ON c1 ON c2 (a join whose ON comes after a later join's) -> A JOIN (B JOIN C ON c1) ON c2
    static void NestedJoins(List<Tok> t)
    {
        var waiting = new Stack<(int start, bool nested, int depth)>(); int depth = 0;
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].Is("(")) depth++; else if (t[i].Is(")")) depth--;
            if (t[i].Is("JOIN") && i + 1 < t.Count)
            {
                int k = i + 1, d = 0;
                for (; k < t.Count; k++)
                {
                    if (t[k].Is("(")) d++; else if (t[k].Is(")")) { if (d == 0) break; d--; }
                    if (d == 0 && (t[k].Is("ON") || t[k].Is("JOIN") || t[k].Is("INNER") || t[k].Is("LEFT") || t[k].Is("RIGHT") || t[k].Is("CROSS") || t[k].Is("WHERE"))) break;
                }
                waiting.Push((i + 1, k < t.Count && !t[k].Is("ON") && !t[k].Is("WHERE") && !t[k].Is(")"), depth));
            }
            else if (t[i].Is("ON") && waiting.Count > 0 && waiting.Peek().depth == depth)
            {
                var w = waiting.Pop();
                if (!w.nested) continue;
                t.Insert(i, new Tok(" ", ")", T.Op));
                t.Insert(w.start, new Tok(" ", "(", T.Op));
                i += 2;
            }
        }
    }

    // DELETE a FROM t a JOIN ... WHERE ... -> DELETE FROM t WHERE rowid IN (SELECT a.rowid FROM t a JOIN ... WHERE ...)
    static List<Tok> DeleteJoin(List<Tok> t)
    {
        if (t.Count < 4 || t[1].Is("FROM") || !t[2].Is("FROM")) return t;
        var rest = string.Concat(t.Skip(3));
        return new List<Tok> { new Tok("", $"DELETE FROM {t[3].Text} WHERE rowid IN (SELECT {t[1].Text}.rowid FROM{rest})", T.Raw) };
    }

    // CREATE TABLE with T-SQL types: IDENTITY -> INTEGER PRIMARY KEY AUTOINCREMENT, text types COLLATE NOCASE,
    // declared type names kept (they type the result columns), storage options dropped.
    static List<Tok> CreateTable(List<Tok> t)
    {
        int open = t.FindIndex(x => x.Is("("));
        if (open < 0) return t;
        var items = new List<List<Tok>> { new() }; int depth = 0, close = open + 1;
        for (; close < t.Count; close++)
        {
            var x = t[close];
            if (x.Is("(")) depth++;
            else if (x.Is(")")) { if (depth == 0) break; depth--; }
            if (depth == 0 && x.Is(",")) { items.Add(new()); continue; }
            items[^1].Add(x);
        }
        bool identity = items.Any(it => it.Any(x => x.Is("IDENTITY")));
        var defs = new List<string>();
        foreach (var it in items.Where(i => i.Count > 0))
        {
            var head = it[0].Is("CONSTRAINT") && it.Count > 2 ? it[2] : it[0];
            var rest = new List<Tok>();
            if (head.Type == T.Word && (head.Is("PRIMARY") || head.Is("UNIQUE") || head.Is("FOREIGN") || head.Is("CHECK") || head.Is("INDEX")))
            {
                if (identity && head.Is("PRIMARY")) continue;
                defs.Add(string.Concat(Clean(it)).Trim()); continue;
            }
            string type = it.Count > 1 ? it[1].Name.ToUpperInvariant() : "";
            int k = 2;
            if (k < it.Count && it[k].Is("("))
            {
                var args = new StringBuilder(); k++;
                while (k < it.Count && !it[k].Is(")")) args.Append(it[k++].Text);
                k++;
                // Declared lengths are kept only as type names and SQLite does not enforce them,
                // so a value longer than varchar(10) is stored whole, where SQL Server by default
                // raises a truncation error.
                if (!args.ToString().Equals("MAX", StringComparison.OrdinalIgnoreCase)) type += "(" + args + ")";
            }
            bool isId = false;
            for (; k < it.Count; k++)
            {
                // IDENTITY's seed and increment are skipped, so AUTOINCREMENT keys start at 1 and
                // step by 1 whatever values SQL Server would be given.
                if (it[k].Is("IDENTITY")) { isId = true; if (k + 1 < it.Count && it[k + 1].Is("(")) while (!it[k].Is(")")) k++; continue; }
                // Column COLLATE clauses are dropped and every text column gets NOCASE, so a
                // column declared with a case-sensitive collation compares case-insensitively
                // here, unlike in SQL Server.
                if (it[k].Is("COLLATE")) { k++; continue; }
                if (it[k].Is("ROWGUIDCOL")) continue;
                if (it[k].Is("NOT") && k + 2 < it.Count && it[k + 1].Is("FOR") && it[k + 2].Is("REPLICATION")) { k += 2; continue; }
                if (identity && it[k].Is("PRIMARY") && k + 1 < it.Count && it[k + 1].Is("KEY")) { k++; continue; }
                rest.Add(it[k]);
            }
            var col = it[0].Type == T.Brk ? it[0].Text : "[" + it[0].Text + "]";
            var baseType = Regex.Replace(type, @"\(.*", "");
            if (isId) defs.Add($"{col} INTEGER PRIMARY KEY AUTOINCREMENT{string.Concat(Clean(rest))}");
            else defs.Add($"{col} {type}{(TextTypes.Contains(baseType) ? " COLLATE NOCASE" : "")}{string.Concat(Clean(rest))}");
        }
        return new List<Tok> { new Tok("", string.Concat(t.Take(open)) + " (" + string.Join(", ", defs) + ")", T.Raw) };
    }

    static IEnumerable<Tok> Clean(List<Tok> it)
    {
        for (int k = 0; k < it.Count; k++)
        {
            if (it[k].Is("CLUSTERED") || it[k].Is("NONCLUSTERED")) continue;
            if (it[k].Is("WITH") && k + 1 < it.Count && it[k + 1].Is("(")) { int d = 0; k++; for (; k < it.Count; k++) { if (it[k].Is("(")) d++; else if (it[k].Is(")") && --d == 0) break; } continue; }
            if (it[k].Is("ON") && k + 1 < it.Count && it[k + 1].Name.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) && it[k + 1].Type == T.Brk) { k++; continue; }
            yield return it[k];
        }
    }

    // 'yyyyMMdd' literals (and @parameters) compared with, or inserted into, a DATETIME column are brought to the stored form.
    static HashSet<string> Dates(List<Tok> t, Func<string, bool> isDateCol)
    {
        var colAt = new Dictionary<int, string>();
        int open = t.FindIndex(x => x.Is("(")), vals = t.FindIndex(x => x.Is("VALUES"));
        if (t[0].Is("INSERT") && open >= 0 && vals > open)
        {
            var cols = t.Skip(open + 1).Take(vals - open - 1).Where(x => x.Type is T.Word or T.Brk).Select(x => x.Name).ToList();
            for (int i = vals + 1, depth = 0, k = 0; i < t.Count; i++)
            {
                if (t[i].Is("(")) { if (++depth == 1) k = 0; }
                else if (t[i].Is(")")) depth--;
                else if (depth == 1 && t[i].Is(",")) k++;
                else if (depth == 1 && k < cols.Count) colAt[i] = cols[k];
            }
        }
        var pars = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].Type != T.Str && t[i].Type != T.Param) continue;
            var col = colAt.GetValueOrDefault(i) ?? ColBefore(t, i);
            if (col == null || !isDateCol(col)) continue;
            if (t[i].Type == T.Param) pars.Add(t[i].Text);
            else if (NormDate(t[i].Text[1..^1]) is string d) t[i].Text = "'" + d + "'";
        }
        return pars;
    }

    static readonly HashSet<string> Cmp = new() { "=", "<", ">", "<=", ">=", "<>", "!=" };

    static string ColBefore(List<Tok> t, int i)
    {
        int j = i - 1;
        if (j >= 3 && t[j].Is("AND") && t[j - 1].Type is T.Str or T.Param && t[j - 2].Is("BETWEEN")) j -= 2;
        if (j >= 1 && (t[j].Is("BETWEEN") || (t[j].Type == T.Op && Cmp.Contains(t[j].Text))) && t[j - 1].Type is T.Word or T.Brk) return t[j - 1].Name;
        if (i + 2 < t.Count && t[i + 1].Type == T.Op && Cmp.Contains(t[i + 1].Text) && t[i + 2].Type is T.Word or T.Brk) return t[i + 2].Name;
        return null;
    }

    static readonly Regex DateRx = new(@"^\s*(\d{4})(-?)(\d{2})\2(\d{2})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d{1,3}))?)?)?\s*$");

    /// <summary>'yyyyMMdd[ HH:mm[:ss[.fff]]]' or 'yyyy-MM-dd...' -> the one stored form 'yyyy-MM-dd HH:mm:ss.fff'; null if not a date.</summary>
    public static string NormDate(string s)
    {
        var m = DateRx.Match(s);
        if (!m.Success) return null;
        int y = int.Parse(m.Groups[1].Value), mo = int.Parse(m.Groups[3].Value), d = int.Parse(m.Groups[4].Value);
        if (y < 1753 || mo < 1 || mo > 12 || d < 1 || d > DateTime.DaysInMonth(y, mo)) return null;
        int h = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0, mi = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
        int sec = m.Groups[7].Success ? int.Parse(m.Groups[7].Value) : 0, ms = m.Groups[8].Success ? int.Parse(m.Groups[8].Value.PadRight(3, '0')) : 0;
        if (h > 23 || mi > 59 || sec > 59) return null;
        // Milliseconds are kept as given, so 12:00:00.999 stays .999. SQL Server's datetime rounds
        // to steps of about 3 ms and turns .999 into the next second.
        return Fmt(new DateTime(y, mo, d, h, mi, sec, ms));
    }

    public static string Fmt(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
}
