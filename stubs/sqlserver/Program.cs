// Stand-in for Microsoft SQL Server: a TDS listener on 127.0.0.1 that runs what the program sends on SQLite.
// Usage: SqlServerStandIn <dataFolder> [port] [--load <dbname> <script.sql>]...
//   one SQLite file <dataFolder>/<dbname>.db per database; --load runs a T-SQL script (GO-separated batches)
//   into a database whose file does not exist yet, the way an installer would.
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

static class Program
{
    static int Main(string[] args)
    {
        var pos = new List<string>(); var loads = new List<(string db, string script)>();
        for (int i = 0; i < args.Length; i++)
            if (args[i] == "--load" && i + 2 < args.Length) { loads.Add((args[i + 1], args[i + 2])); i += 2; }
            else pos.Add(args[i]);
        if (pos.Count < 1) { Console.Error.WriteLine("usage: SqlServerStandIn <dataFolder> [port] [--load <dbname> <script.sql>]..."); return 2; }
        Database.Folder = Path.GetFullPath(pos[0]);
        Directory.CreateDirectory(Database.Folder);
        int port = pos.Count > 1 ? int.Parse(pos[1]) : 1433;

        foreach (var (name, script) in loads)
        {
            if (Database.Names().Contains(name, StringComparer.OrdinalIgnoreCase)) continue;
            var db = Database.Get(name); int errors = 0;
            foreach (var batch in Regex.Split(File.ReadAllText(script), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
            {
                try { db.Run(batch, null, _ => { }); }
                catch (SqlFail e) { errors++; Console.Error.WriteLine($"{script}: {e.Message} in: {e.Sql}"); }
            }
            if (errors > 0) { File.Delete(db.File); Console.Error.WriteLine($"{script}: {errors} error(s); database {name} not created"); return 1; }
            Console.WriteLine($"loaded {script} into {name}");
        }

        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {Database.Folder}");
        for (int spid = 51; ; spid++)
        {
            var s = new Session(listener.AcceptTcpClient(), spid);
            new Thread(s.Serve) { IsBackground = true }.Start();
        }
    }
}

/// <summary>One client connection: PRELOGIN, LOGIN7, SQLBatch, RPC sp_executesql, transaction-manager requests, attention.</summary>
sealed class Session
{
    readonly TcpClient client; readonly NetworkStream ns; readonly int spid;
    int packetSize = 4096; Database db; long txDesc; static long lastTx;
    static readonly bool Trace = Environment.GetEnvironmentVariable("STANDIN_SQL_TRACE") == "1";

    public Session(TcpClient c, int id) { client = c; c.NoDelay = true; ns = c.GetStream(); spid = id; }

    public void Serve()
    {
        try
        {
            while (Read(out byte type, out byte status, out byte[] data))
            {
                if ((status & 0x08) != 0 && txDesc != 0) { db?.End(this, false); txDesc = 0; } // RESETCONNECTION
                var w = new Writer();
                switch (type)
                {
                    case 0x12: PreLogin(w); break;
                    case 0x10: if (!Login(data, w)) { Send(w); return; } break;
                    case 0x01: Batch(data, w); break;
                    case 0x03: Rpc(data, w); break;
                    case 0x0E: Transaction(data, w); break;
                    // Attention is read only after the previous request has been answered, so
                    // nothing is cancelled, whereas SQL Server stops the running request.
                    case 0x06: w.Done(0xFD, 0x20, 0, 0); break;
                    default: w.Error(4002, $"The incoming tabular data stream (TDS) protocol stream is incorrect (packet type {type})."); w.Done(0xFD, 2, 0, 0); break;
                }
                Send(w);
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine($"spid {spid}: {e}"); }
        finally { if (txDesc != 0) db?.End(this, false); client.Close(); }
    }

    bool Read(out byte type, out byte status, out byte[] data)
    {
        var ms = new MemoryStream(); type = status = 0; var h = new byte[8]; bool first = true;
        while (true)
        {
            if (!Fill(h)) { data = null; return false; }
            if (first) { type = h[0]; status = h[1]; first = false; }
            var body = new byte[((h[2] << 8) | h[3]) - 8];
            if (!Fill(body)) { data = null; return false; }
            ms.Write(body);
            if ((h[1] & 1) != 0) { data = ms.ToArray(); return true; }
        }
    }

    bool Fill(byte[] b)
    {
        for (int n = 0; n < b.Length;) { int r = ns.Read(b, n, b.Length - n); if (r <= 0) return false; n += r; }
        return true;
    }

    void Send(Writer w)
    {
        var data = w.S.ToArray(); if (data.Length == 0) return; int max = packetSize - 8; byte id = 1;
        for (int off = 0; ; off += max)
        {
            int n = Math.Min(max, data.Length - off); bool last = off + n >= data.Length;
            var p = new byte[n + 8];
            p[0] = 0x04; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[4] = (byte)(spid >> 8); p[5] = (byte)spid; p[6] = id++;
            Array.Copy(data, off, p, 8, n);
            ns.Write(p);
            if (last) break;
        }
    }

    static void PreLogin(Writer w)
    {
        // VERSION, ENCRYPTION = NOT_SUP, INSTOPT, THREADID, MARS = off
        var opts = new (byte tok, byte[] val)[] { (0, new byte[] { 16, 0, 0x10, 0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[4]), (4, new byte[] { 0 }) };
        int off = opts.Length * 5 + 1;
        foreach (var (tok, val) in opts) { w.U8(tok); w.U8(off >> 8); w.U8(off & 0xFF); w.U8(0); w.U8(val.Length); off += val.Length; }
        w.U8(0xFF);
        foreach (var (_, val) in opts) w.Raw(val);
    }

    bool Login(byte[] b, Writer w)
    {
        string Str(int at) => Encoding.Unicode.GetString(b, BitConverter.ToUInt16(b, at), BitConverter.ToUInt16(b, at + 2) * 2);
        var user = Str(40); var dbName = Str(68);
        // Only the login name is checked and the password is never read. Every login other than sa
        // fails with 18456, whereas SQL Server authenticates each login.
        if (!user.Equals("sa", StringComparison.OrdinalIgnoreCase))
        {
            w.Error(18456, $"Login failed for user '{user}'.", 14); w.Done(0xFD, 2, 0, 0);
            return false;
        }
        // A database name with no file gets a new empty database, where SQL Server would fail the
        // login with error 4060.
        db = Database.Get(dbName.Length == 0 ? "master" : dbName);
        int size = BitConverter.ToInt32(b, 8);
        w.EnvChange(1, db.Name, "master");
        w.EnvChange(7, Writer.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.LoginAck();
        if (size >= 512 && size <= 32767) w.EnvChange(4, size.ToString(), packetSize.ToString());
        w.Done(0xFD, 0, 0, 0);
        Send(w); w.S.SetLength(0);
        if (size >= 512 && size <= 32767) packetSize = size;
        Console.WriteLine($"spid {spid}: login sa, database {db.Name}");
        return true;
    }

    static int SkipHeaders(byte[] b) => b.Length >= 4 ? BitConverter.ToInt32(b, 0) : 0;

    void Batch(byte[] b, Writer w)
    {
        int p = SkipHeaders(b);
        Execute(Encoding.Unicode.GetString(b, p, b.Length - p), null, w, false);
    }

    void Rpc(byte[] b, Writer w)
    {
        var r = new Reader(b, SkipHeaders(b));
        int nameLen = r.U16();
        string proc = nameLen == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "?") : Encoding.Unicode.GetString(r.Bytes(nameLen * 2));
        r.U16();
        // There are no stored procedures: any RPC other than sp_executesql fails with 2812, even a
        // system procedure that SQL Server would run.
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            w.Error(2812, $"Could not find stored procedure '{proc}'."); w.Done(0xFE, 2, 0, 0); return;
        }
        string stmt = null; var pars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase); int idx = 0;
        try
        {
            while (!r.End && r.P < b.Length)
            {
                var name = r.BVarChar(); r.U8();
                var v = r.TypedValue();
                if (idx == 0) stmt = v as string;
                else if (idx > 1) pars[name.StartsWith('@') ? name : "@" + name] = v;
                idx++;
            }
        }
        catch (SqlFail e) { w.Error(e.Number, e.Message); w.Done(0xFE, 2, 0, 0); return; }
        Execute(stmt ?? "", pars, w, true);
    }

    void Execute(string sql, Dictionary<string, object> pars, Writer w, bool rpc)
    {
        if (Trace) Console.WriteLine($"spid {spid}: {sql}" + (pars == null ? "" : " | " + string.Join(", ", pars.Select(p => $"{p.Key}={p.Value}"))));
        var results = new List<Result>(); SqlFail fail = null;
        try { db.Run(sql, pars, results.Add); }
        catch (SqlFail e) { fail = e; }
        catch (Exception e) { fail = new SqlFail(e.Message); }
        int token = rpc ? 0xFF : 0xFD;
        for (int i = 0; i < results.Count; i++)
        {
            var res = results[i];
            if (res.Cols != null) { w.ColMetadata(res.Cols); foreach (var row in res.Rows) w.Row(res.Cols, row); }
            bool more = rpc || fail != null || i < results.Count - 1;
            w.Done(token, (more ? 1 : 0) | (res.Cmd != 0 ? 0x10 : 0), res.Cmd, res.Count);
        }
        if (fail != null)
        {
            Console.Error.WriteLine($"spid {spid}: error {fail.Number}: {fail.Message} in: {sql}");
            w.Error(fail.Number, fail.Message);
            if (!rpc) w.Done(0xFD, 2, 0, 0);
        }
        else if (!rpc && results.Count == 0) w.Done(0xFD, 0, 0, 0);
        if (rpc) { w.U8(0x79); w.I32(fail == null ? 0 : -6); w.Done(0xFE, fail == null ? 0 : 2, 0, 0); }
    }

    void Transaction(byte[] b, Writer w)
    {
        var r = new Reader(b, SkipHeaders(b));
        int req = r.U16();
        try
        {
            var desc = BitConverter.GetBytes(txDesc);
            switch (req)
            {
                case 5: // begin
                    db.Begin(this);
                    txDesc = Interlocked.Increment(ref lastTx);
                    w.EnvChange(8, BitConverter.GetBytes(txDesc), Array.Empty<byte>());
                    break;
                case 7: case 8: // commit, rollback
                    if (!r.End) r.BVarChar();
                    bool again = !r.End && (r.U8() & 1) != 0;
                    db.End(this, req == 7); txDesc = 0;
                    w.EnvChange(req == 7 ? 9 : 10, Array.Empty<byte>(), desc);
                    if (again) { db.Begin(this); txDesc = Interlocked.Increment(ref lastTx); w.EnvChange(8, BitConverter.GetBytes(txDesc), Array.Empty<byte>()); }
                    break;
                default: throw new SqlFail($"Transaction request {req} is not supported by the stand-in.", 8509);
            }
            w.Done(0xFD, 0, 0, 0);
        }
        catch (SqlFail e) { w.Error(e.Number, e.Message); w.Done(0xFD, 2, 0, 0); }
    }
}
