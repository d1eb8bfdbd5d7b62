// Stand-in for SQL Server's databases: one SQLite file per database name in the data folder, one connection per
// database shared by every session, statements serialised by a lock; BACKUP / RESTORE DATABASE copy the file;
// the user functions TraerAbonosFecha and TraerDevolucionesPorAplicar registered on the connection.
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using SQLitePCL;

namespace SqlServerStandIn;

enum K { TinyInt, SmallInt, Int, BigInt, Real, Float, Decimal, Bit, Text, DateTime, Binary }

sealed class Col { public string Name; public K Kind; public byte Prec = 18, Scale; public bool Plp; }

/// <summary>One statement's outcome: a result set (Cols != null) or a row count; Cmd is the DONE curcmd.</summary>
sealed class Result { public List<Col> Cols; public List<object[]> Rows = new(); public long Count; public ushort Cmd; }

sealed class SqlFail : Exception { public int Number; public string Sql; public SqlFail(string m, int n = 50000) : base(m) { Number = n; } }

sealed class Database
{
    public static string Folder;
    static readonly Dictionary<string, Database> All = new(StringComparer.OrdinalIgnoreCase);
    public readonly string Name, File;
    SqliteConnection conn;
    object txOwner;
    readonly Dictionary<object, string> joined = new();
    static long savepoints;
    HashSet<string> dateCols;

    Database(string name, string file) { Name = name; File = file; Open(); }

    public static Database Get(string name)
    {
        lock (All)
        {
            if (All.TryGetValue(name, out var db)) return db;
            var file = Directory.GetFiles(Folder, "*.db").FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
                       ?? Path.Combine(Folder, name + ".db");
            return All[name] = new Database(Path.GetFileNameWithoutExtension(file), file);
        }
    }

    public static IEnumerable<string> Names() => Directory.GetFiles(Folder, "*.db").Select(Path.GetFileNameWithoutExtension).OrderBy(n => n);

    void Open()
    {
        conn = new SqliteConnection($"Data Source={File};Pooling=False");
        conn.Open();
        // Writes are not synced to disk, so committed data can be lost in a power or system
        // failure. SQL Server's transaction log makes each commit durable.
        Scalar("PRAGMA synchronous = OFF");
        // Case-insensitive text like SQL Server's CI collations, for every letter (SQLite's own NOCASE and LIKE fold ASCII only)
        var ci = CultureInfo.GetCultureInfo("es-MX").CompareInfo;
        conn.CreateCollation("NOCASE", (a, b) => ci.Compare(a, b, CompareOptions.IgnoreCase));
        conn.CreateFunction("like", (string pattern, object value) => Like(pattern, value, null), true);
        conn.CreateFunction("like", (string pattern, object value, string esc) => Like(pattern, value, esc), true);
        // Bodies of these two server functions are not in the program; read here from CXC (see README).
        // TraerAbonosFecha(cliente, referencia, 'A' abonos (TABONO) | 'C' cargos (TCARGO), fecha): movements of the document up to
        // the date that are not detail rows; the aging report (016 frmAntiguedadCxC) adds the detail rows itself (DameAbonos).
        conn.CreateFunction("TraerAbonosFecha", (object cli, object refe, object tipo, object fecha) =>
            Scalar("SELECT SUM(MOVIMIENTO) FROM CXC WHERE CLIENTE = ?1 AND REFERENCIA = ?2 AND CABEZA = 0 AND DETALLE = 0 AND STATUS = 'A' AND " +
                   ("C".Equals(System.Convert.ToString(tipo)?.Trim(), StringComparison.OrdinalIgnoreCase) ? "TCARGO" : "TABONO") + " = 1 AND FECHA <= ?3",
                   cli, refe, TSql.NormDate(System.Convert.ToString(fecha) ?? "") ?? fecha));
        // TraerDevolucionesPorAplicar(cuenta, referencia): open balance of the abono documents (returns) of that account and reference.
        conn.CreateFunction("TraerDevolucionesPorAplicar", (object cuenta, object refe) =>
            Scalar("SELECT SUM(SALDO) FROM CXC WHERE CUENTA = ?1 AND REFERENCIA = ?2 AND CABEZA = 1 AND TABONO = 1 AND STATUS = 'A'", cuenta, refe));
        dateCols = null;
    }

    static readonly Dictionary<string, Regex> Likes = new();

    // T-SQL LIKE: % _ [set] [^set], case-insensitive
    static bool? Like(string pattern, object value, string esc)
    {
        if (pattern == null || value == null) return null;
        Regex rx;
        lock (Likes)
            if (!Likes.TryGetValue(pattern + "\0" + esc, out rx))
            {
                var sb = new System.Text.StringBuilder("^");
                for (int i = 0; i < pattern.Length; i++)
                {
                    char c = pattern[i];
                    if (esc != null && esc.Length == 1 && c == esc[0] && i + 1 < pattern.Length) sb.Append(Regex.Escape(pattern[++i].ToString()));
                    else if (c == '%') sb.Append(".*");
                    else if (c == '_') sb.Append('.');
                    else if (c == '[' && pattern.IndexOf(']', i + 1) is int e && e > i + 1)
                    { var set = pattern.Substring(i + 1, e - i - 1); sb.Append('[').Append(set[0] == '^' ? "^" + set[1..].Replace("\\", "\\\\") : set.Replace("\\", "\\\\")).Append(']'); i = e; }
                    else sb.Append(Regex.Escape(c.ToString()));
                }
                Likes[pattern + "\0" + esc] = rx = new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
            }
        return rx.IsMatch(System.Convert.ToString(value, CultureInfo.InvariantCulture));
    }

    object Scalar(string sql, params object[] args)
    {
        Check(raw.sqlite3_prepare_v2(conn.Handle, sql, out var st));
        try
        {
            for (int i = 0; i < args.Length; i++) Bind(st, i + 1, args[i]);
            int rc = raw.sqlite3_step(st);
            Check(rc);
            return rc == raw.SQLITE_ROW ? Value(st, 0) : null;
        }
        finally { st.Dispose(); }
    }

    void Check(int rc) { if (rc != raw.SQLITE_OK && rc != raw.SQLITE_DONE && rc != raw.SQLITE_ROW) throw Fail(conn.Handle); }

    // SQLite's message, with the SQL Server error number of the same fault where there is one
    static SqlFail Fail(sqlite3 db)
    {
        var m = raw.sqlite3_errmsg(db).utf8_to_string();
        // Any other SQLite message gets 50000. SQL Server uses that number for ad hoc RAISERROR
        // messages, not for errors raised by the engine itself, so callers that branch on error
        // numbers never see the real ones.
        return new SqlFail(m, m.StartsWith("no such column") ? 207 : m.StartsWith("no such table") ? 208 : m.Contains("UNIQUE constraint") ? 2627 : m.Contains("syntax error") ? 102 : 50000);
    }

    bool IsDateCol(string name)
    {
        if (dateCols == null)
        {
            dateCols = new(StringComparer.OrdinalIgnoreCase);
            var tables = new List<string>();
            Each("SELECT name FROM sqlite_master WHERE type = 'table'", st => tables.Add(raw.sqlite3_column_text(st, 0).utf8_to_string()));
            foreach (var t in tables)
                Each($"SELECT name, type FROM pragma_table_info('{t.Replace("'", "''")}')", st =>
                {
                    var type = raw.sqlite3_column_text(st, 1).utf8_to_string() ?? "";
                    if (type.Contains("DATE", StringComparison.OrdinalIgnoreCase)) dateCols.Add(raw.sqlite3_column_text(st, 0).utf8_to_string());
                });
        }
        return dateCols.Contains(name);
    }

    void Each(string sql, Action<sqlite3_stmt> row)
    {
        Check(raw.sqlite3_prepare_v2(conn.Handle, sql, out var st));
        try { while (raw.sqlite3_step(st) == raw.SQLITE_ROW) row(st); } finally { st.Dispose(); }
    }

    /// <summary>Runs a T-SQL batch (or sp_executesql statement with its parameters). Results are handed on as they
    /// complete; a failing statement ends the batch with SqlFail.</summary>
    public void Run(string batch, Dictionary<string, object> pars, Action<Result> emit)
    {
        lock (this)
        {
            List<Stmt> stmts;
            try { stmts = TSql.Translate(batch, IsDateCol, Name, Names()); }
            catch (Exception e) when (e is not SqlFail) { throw new SqlFail("Incorrect syntax: " + e.Message, 102); }
            foreach (var s in stmts)
            {
                switch (s.Kind)
                {
                    // SET options and USE are accepted but change nothing, and PRINT sends no
                    // message. In SQL Server, USE switches the session's database and PRINT
                    // returns its text as an informational message.
                    case "SET": case "USE": case "PRINT": emit(new Result()); continue;
                    case "BACKUP": BackupRestore(s.Toks, pars, true); emit(new Result()); continue;
                    case "RESTORE": BackupRestore(s.Toks, pars, false); emit(new Result()); continue;
                }
                try { Exec(s, pars, emit); }
                catch (SqlFail e) { e.Sql = s.Sql; throw; }
                if (s.Kind is "CREATE" or "ALTER" or "DROP") dateCols = null;
            }
        }
    }

    void Exec(Stmt s, Dictionary<string, object> pars, Action<Result> emit)
    {
        var db = conn.Handle; string sql = s.Sql;
        while (!string.IsNullOrWhiteSpace(sql))
        {
            int rc = raw.sqlite3_prepare_v2(db, sql, out var st, out string tail);
            if (rc != raw.SQLITE_OK) { st?.Dispose(); throw Fail(db); }
            sql = tail;
            if (st == null || st.IsInvalid) continue;
            try
            {
                for (int i = 1; i <= raw.sqlite3_bind_parameter_count(st); i++)
                {
                    var name = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string();
                    if (name == null || pars == null || !pars.TryGetValue(name, out var v))
                        throw new SqlFail($"Must declare the scalar variable \"{name}\".", 137);
                    if (s.DateParams.Contains(name) && v is string str && TSql.NormDate(str) is string d) v = d;
                    Bind(st, i, v);
                }
                int n = raw.sqlite3_column_count(st);
                var res = new Result { Cmd = s.Kind switch { "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, "SELECT" => 0xC1, _ => 0 } };
                var raws = new List<object[]>();
                while ((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW)
                {
                    var row = new object[n];
                    for (int i = 0; i < n; i++) row[i] = Value(st, i);
                    raws.Add(row);
                }
                if (rc != raw.SQLITE_DONE) throw Fail(db);
                if (n > 0)
                {
                    res.Cols = new List<Col>();
                    for (int i = 0; i < n; i++)
                    {
                        var c = Column(raw.sqlite3_column_decltype(st, i).utf8_to_string(), raws.Select(r => r[i]));
                        var nm = raw.sqlite3_column_name(st, i).utf8_to_string() ?? "";
                        // Only names containing '(' or starting with a digit or a quote are
                        // blanked. An unaliased expression such as PRECIO * 2 therefore keeps its
                        // SQLite text as the column name, where SQL Server returns an unnamed
                        // column.
                        c.Name = nm.Contains('(') || nm.Length == 0 || char.IsDigit(nm[0]) || nm[0] == '\'' ? "" : nm;
                        res.Cols.Add(c);
                    }
                    foreach (var r in raws)
                        for (int i = 0; i < n; i++) r[i] = Convert(r[i], res.Cols[i]);
                    res.Rows = raws; res.Count = raws.Count; res.Cmd = 0xC1;
                }
                else if (res.Cmd is 0xC3 or 0xC4 or 0xC5) res.Count = raw.sqlite3_changes(db);
                emit(res);
            }
            finally { st.Dispose(); }
        }
    }

    static void Bind(sqlite3_stmt st, int i, object v)
    {
        switch (v)
        {
            case null: case DBNull: raw.sqlite3_bind_null(st, i); break;
            case long l: raw.sqlite3_bind_int64(st, i, l); break;
            case int n: raw.sqlite3_bind_int64(st, i, n); break;
            case bool b: raw.sqlite3_bind_int64(st, i, b ? 1 : 0); break;
            case double d: raw.sqlite3_bind_double(st, i, d); break;
            // Decimals travel as doubles, so values with more than about 15 significant digits
            // lose precision, unlike SQL Server's exact decimal and money arithmetic.
            case decimal m: raw.sqlite3_bind_double(st, i, (double)m); break;
            case DateTime t: raw.sqlite3_bind_text(st, i, TSql.Fmt(t)); break;
            case byte[] a: raw.sqlite3_bind_blob(st, i, a); break;
            default: raw.sqlite3_bind_text(st, i, System.Convert.ToString(v, CultureInfo.InvariantCulture)); break;
        }
    }

    static object Value(sqlite3_stmt st, int i) => raw.sqlite3_column_type(st, i) switch
    {
        raw.SQLITE_INTEGER => raw.sqlite3_column_int64(st, i),
        raw.SQLITE_FLOAT => raw.sqlite3_column_double(st, i),
        raw.SQLITE_TEXT => raw.sqlite3_column_text(st, i).utf8_to_string(),
        raw.SQLITE_BLOB => raw.sqlite3_column_blob(st, i).ToArray(),
        _ => null
    };

    static readonly Regex DeclRx = new(@"^\s*([A-Za-z_ ]+?)\s*(?:\(\s*(\d+)\s*(?:,\s*(\d+)\s*)?\))?\s*$");
    static readonly Regex Stored = new(@"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$");

    /// <summary>The result column type: from the declared type of the column, else from the values' storage classes.</summary>
    static Col Column(string decl, IEnumerable<object> values)
    {
        var m = decl == null ? null : DeclRx.Match(decl);
        if (m != null && m.Success)
        {
            var b = m.Groups[1].Value.ToUpperInvariant();
            byte p = m.Groups[2].Success ? byte.Parse(m.Groups[2].Value) : (byte)18, s = m.Groups[3].Success ? byte.Parse(m.Groups[3].Value) : (byte)0;
            Col col = b switch
            {
                "INT" or "INTEGER" => new Col { Kind = K.Int }, "BIGINT" => new Col { Kind = K.BigInt },
                "SMALLINT" => new Col { Kind = K.SmallInt }, "TINYINT" => new Col { Kind = K.TinyInt },
                "FLOAT" or "DOUBLE" or "DOUBLE PRECISION" => new Col { Kind = K.Float }, "REAL" => new Col { Kind = K.Real },
                "DECIMAL" or "NUMERIC" => new Col { Kind = K.Decimal, Prec = Math.Min(p, (byte)38), Scale = s },
                "MONEY" => new Col { Kind = K.Decimal, Prec = 19, Scale = 4 }, "SMALLMONEY" => new Col { Kind = K.Decimal, Prec = 10, Scale = 4 },
                "BIT" or "BOOLEAN" => new Col { Kind = K.Bit },
                "DATETIME" or "DATE" or "SMALLDATETIME" or "DATETIME2" => new Col { Kind = K.DateTime },
                "VARBINARY" or "BINARY" or "IMAGE" or "BLOB" => new Col { Kind = K.Binary, Plp = true },
                "TEXT" or "NTEXT" or "XML" => new Col { Kind = K.Text, Plp = true },
                _ when b.Contains("CHAR") || b is "SYSNAME" or "UNIQUEIDENTIFIER" or "TIME" => new Col { Kind = K.Text },
                _ => null
            };
            if (col != null) { if (col.Kind == K.Text) col.Plp |= values.Any(v => v is string x && x.Length > 4000); return col; }
        }
        // Where no declared type is known, as for an expression, the type is guessed from the
        // returned values. The same query can report int, bigint or float depending on its rows,
        // and float when it returns none, whereas SQL Server types the column from the expression
        // alone.
        var vs = values.Where(v => v != null).ToList();
        if (vs.Any(v => v is string)) return vs.All(v => v is string x && Stored.IsMatch(x)) ? new Col { Kind = K.DateTime } : new Col { Kind = K.Text, Plp = vs.Any(v => v is string x && x.Length > 4000) };
        if (vs.Any(v => v is double)) return new Col { Kind = K.Float };
        if (vs.Any(v => v is byte[])) return new Col { Kind = K.Binary, Plp = true };
        if (vs.Count > 0) return new Col { Kind = vs.All(v => (long)v is >= int.MinValue and <= int.MaxValue) ? K.Int : K.BigInt };
        return new Col { Kind = K.Float };
    }

    /// <summary>A stored value as the .NET value of the column's SQL Server type.</summary>
    static object Convert(object v, Col c)
    {
        if (v == null) return null;
        var inv = CultureInfo.InvariantCulture;
        try
        {
            switch (c.Kind)
            {
                case K.Text: return v is byte[] a ? System.Text.Encoding.UTF8.GetString(a) : v is double d ? d.ToString("R", inv) : System.Convert.ToString(v, inv);
                case K.Binary: return v is byte[] ? v : System.Text.Encoding.UTF8.GetBytes(System.Convert.ToString(v, inv));
                case K.Bit: return v is string s ? (bool.TryParse(s, out var b) ? b : double.Parse(s, inv) != 0) : System.Convert.ToDouble(v) != 0;
                case K.Float: case K.Real: return System.Convert.ToDouble(v, inv);
                case K.Decimal: return Math.Round(System.Convert.ToDecimal(v, inv), c.Scale);
                case K.DateTime:
                    var str = TSql.NormDate(System.Convert.ToString(v, inv));
                    if (str == null && v is string s2 && DateTime.TryParse(s2, inv, DateTimeStyles.None, out var dt)) return dt;
                    return DateTime.ParseExact(str ?? throw new FormatException(), "yyyy-MM-dd HH:mm:ss.fff", inv);
                default:
                    var l = v is string s3 ? long.Parse(s3.Trim(), inv) : v is double d2 ? (long)Math.Round(d2) : System.Convert.ToInt64(v);
                    return c.Kind switch { K.Int => checked((int)l), K.SmallInt => checked((short)l), K.TinyInt => checked((byte)l), _ => (object)l };
            }
        }
        catch (Exception e) when (e is FormatException or OverflowException or InvalidCastException)
        {
            throw new SqlFail($"Conversion failed when converting the value '{v}' to data type {c.Kind.ToString().ToLowerInvariant()}.", 245);
        }
    }

    // Transactions of a TDS session: BEGIN/COMMIT/ROLLBACK on the shared connection; other sessions' statements join it.
    // A second session beginning while one is open waits up to 2 s, then nests inside it as a savepoint.
    public void Begin(object owner)
    {
        lock (this)
        {
            if (txOwner == owner || joined.ContainsKey(owner)) throw new SqlFail("A transaction is already open on this connection.", 3902);
            var until = DateTime.UtcNow.AddSeconds(2);
            for (TimeSpan left; txOwner != null && (left = until - DateTime.UtcNow) > TimeSpan.Zero;) Monitor.Wait(this, left);
            if (txOwner != null) { var sp = "s" + Interlocked.Increment(ref savepoints); Scalar("SAVEPOINT " + sp); joined[owner] = sp; return; }
            Scalar("BEGIN");
            txOwner = owner;
        }
    }

    public void End(object owner, bool commit)
    {
        lock (this)
        {
            bool open = raw.sqlite3_get_autocommit(conn.Handle) == 0;
            if (joined.Remove(owner, out var sp))
            {
                if (open) try { if (!commit) Scalar("ROLLBACK TO " + sp); Scalar("RELEASE " + sp); } catch (SqlFail) { }
                return;
            }
            if (txOwner != owner) return;
            // Joined sessions' savepoints are dropped with the owner's transaction, so their work
            // is committed or rolled back together with the owner's. In SQL Server each session's
            // transaction is independent.
            txOwner = null; joined.Clear(); Monitor.PulseAll(this);
            if (open) Scalar(commit ? "COMMIT" : "ROLLBACK");
        }
    }

    // BACKUP DATABASE [x] TO DISK = 'path' -> a copy of x's file;  RESTORE DATABASE x FROM DISK = 'path' [WITH ...] -> copied back.
    void BackupRestore(List<Tok> t, Dictionary<string, object> pars, bool backup)
    {
        string Arg(string after)
        {
            int i = t.FindIndex(x => x.Is(after));
            if (i < 0 || i + 1 >= t.Count) throw new SqlFail("Incorrect syntax near '" + (backup ? "BACKUP" : "RESTORE") + "'.", 102);
            var a = t[i + 1].Is("=") && i + 2 < t.Count ? t[i + 2] : t[i + 1];
            if (a.Type == T.Param) return pars != null && pars.TryGetValue(a.Text, out var v) ? System.Convert.ToString(v) : throw new SqlFail($"Must declare the scalar variable \"{a.Text}\".", 137);
            // RESTORE's WITH options such as REPLACE or MOVE are never read here; the file is
            // always copied over the database as if WITH REPLACE had been given.
            return a.Type == T.Str ? a.Text[1..^1].Replace("''", "'") : a.Name;
        }
        var target = Get(Arg("DATABASE"));
        var file = Arg("DISK").Replace('\\', '/');
        if (backup) target.BackupTo(file); else target.RestoreFrom(file);
    }

    void BackupTo(string file)
    {
        lock (this)
        {
            // An existing backup file is replaced. By default, SQL Server appends a new backup set
            // to existing media unless WITH INIT or FORMAT is given.
            System.IO.File.Delete(file);
            Scalar("VACUUM INTO ?1", file);
        }
    }

    void RestoreFrom(string file)
    {
        lock (this)
        {
            if (!System.IO.File.Exists(file)) throw new SqlFail($"Cannot open backup device '{file}'. Operating system error 2(The system cannot find the file specified.).", 3201);
            // Only an open transaction blocks the restore, and other connected sessions go on
            // using the reopened file. SQL Server refuses with 3101 while any other session uses
            // the database.
            if (txOwner != null) throw new SqlFail("Exclusive access could not be obtained because the database is in use.", 3101);
            conn.Close();
            System.IO.File.Copy(file, File, true);
            Open();
        }
    }
}
