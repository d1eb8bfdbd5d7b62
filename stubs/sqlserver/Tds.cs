// Stand-in for SQL Server's TDS wire format (TDS 7.4 as Mono's System.Data.SqlClient speaks it):
// reading request payloads and RPC parameter values, writing tokens (ENVCHANGE, LOGINACK, COLMETADATA, ROW, DONE, ERROR).
using System.Numerics;
using System.Text;

namespace SqlServerStandIn;

sealed class Reader
{
    readonly byte[] b; public int P;
    public Reader(byte[] data, int pos = 0) { b = data; P = pos; }
    public bool End => P >= b.Length;
    public byte U8() => b[P++];
    public ushort U16() { var v = BitConverter.ToUInt16(b, P); P += 2; return v; }
    public int I32() { var v = BitConverter.ToInt32(b, P); P += 4; return v; }
    public ulong U64() { var v = BitConverter.ToUInt64(b, P); P += 8; return v; }
    public byte[] Bytes(int n) { var v = b[P..(P + n)]; P += n; return v; }
    public string BVarChar() { int n = U8(); return Encoding.Unicode.GetString(Bytes(n * 2)); }

    byte[] Plp()
    {
        if (U64() == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32()) != 0;) ms.Write(Bytes(n));
        return ms.ToArray();
    }

    static readonly Encoding Ansi = GetAnsi();
    static Encoding GetAnsi() { Encoding.RegisterProvider(CodePagesEncodingProvider.Instance); return Encoding.GetEncoding(1252); }

    /// <summary>TYPE_INFO + value of an RPC parameter, as a value SQLite can bind (long, double, decimal, DateTime, string, byte[], null).</summary>
    public object TypedValue()
    {
        byte t = U8();
        switch (t)
        {
            case 0x26: case 0x6D: case 0x68: case 0x6F: case 0x6E: case 0x24: // INTN FLTN BITN DATETIMN MONEYN GUID
            {
                U8(); int n = U8();
                return n == 0 ? null : Fixed(t, Bytes(n));
            }
            case 0x30: case 0x34: case 0x38: case 0x7F: case 0x3E: case 0x3B: case 0x32: case 0x3D: case 0x3A: case 0x3C: case 0x7A:
            {
                int n = t switch { 0x30 or 0x32 => 1, 0x34 => 2, 0x38 or 0x3B or 0x3A or 0x7A => 4, _ => 8 };
                return Fixed(t, Bytes(n));
            }
            case 0x6A: case 0x6C: // DECIMALN NUMERICN
            {
                U8(); U8(); byte scale = U8(); int n = U8();
                if (n == 0) return null;
                bool pos = U8() == 1; var mag = new BigInteger(Bytes(n - 1), isUnsigned: true);
                var d = (decimal)mag / (decimal)BigInteger.Pow(10, scale);
                return pos ? d : -d;
            }
            case 0x28: { int n = U8(); return n == 0 ? null : new DateTime(1, 1, 1).AddDays(Bytes(3).Select((x, i) => x << (8 * i)).Sum()); }
            case 0x29: case 0x2A: case 0x2B: // TIMEN DATETIME2N DATETIMEOFFSETN
            {
                byte scale = U8(); int n = U8();
                if (n == 0) return null;
                int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                var tb = Bytes(tl); long ticks = 0; for (int i = tl - 1; i >= 0; i--) ticks = ticks * 256 + tb[i];
                ticks *= (long)Math.Pow(10, 7 - scale);
                if (t == 0x29) return TimeSpan.FromTicks(ticks).ToString();
                var date = new DateTime(1, 1, 1).AddDays(Bytes(3).Select((x, i) => x << (8 * i)).Sum()).AddTicks(ticks);
                if (t == 0x2B) { var off = (short)U16(); date = date.AddMinutes(off); }
                return date;
            }
            case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD: // (N)VARCHAR (N)CHAR VARBINARY BINARY
            {
                int max = U16();
                bool text = t != 0xA5 && t != 0xAD;
                if (text) Bytes(5);
                byte[] data;
                if (max == 0xFFFF) data = Plp();
                else { int n = U16(); data = n == 0xFFFF ? null : Bytes(n); }
                if (data == null || !text) return data;
                // Non-Unicode text is always decoded as code page 1252, and the parameter's
                // collation bytes skipped above are ignored, unlike SQL Server, which decodes by
                // that collation's code page.
                return t is 0xE7 or 0xEF ? Encoding.Unicode.GetString(data) : Ansi.GetString(data);
            }
            case 0x22: case 0x23: case 0x63: // IMAGE TEXT NTEXT
            {
                I32();
                if (t != 0x22) Bytes(5);
                int n = I32();
                if (n == -1) return null;
                var data = Bytes(n);
                return t == 0x22 ? data : t == 0x63 ? Encoding.Unicode.GetString(data) : Ansi.GetString(data);
            }
            // Any type not listed here, such as XML, sql_variant or a table-valued parameter,
            // makes this stub fail the request with error 8016, whereas SQL Server accepts such
            // parameters.
            default: throw new SqlFail($"The stand-in does not read parameters of TDS type 0x{t:X2}.", 8016);
        }
    }

    static object Fixed(byte t, byte[] v)
    {
        switch (t)
        {
            case 0x68: case 0x32: return (long)(v[0] != 0 ? 1 : 0);
            case 0x6D: case 0x3E: case 0x3B: return v.Length == 4 ? BitConverter.ToSingle(v) : BitConverter.ToDouble(v);
            case 0x6F: case 0x3D: case 0x3A:
                return v.Length == 8
                    ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) * 10 / 3.0))
                    : new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2));
            case 0x6E: case 0x3C: case 0x7A:
                return v.Length == 4 ? BitConverter.ToInt32(v) / 10000m : (((long)BitConverter.ToInt32(v, 0) << 32) | BitConverter.ToUInt32(v, 4)) / 10000m;
            case 0x24: return new Guid(v).ToString().ToUpperInvariant();
            default: return v.Length switch { 1 => (long)v[0], 2 => (long)BitConverter.ToInt16(v), 4 => (long)BitConverter.ToInt32(v), _ => BitConverter.ToInt64(v) };
        }
    }
}

sealed class Writer
{
    public readonly MemoryStream S = new();
    readonly BinaryWriter w;
    public Writer() { w = new BinaryWriter(S, Encoding.Unicode); }
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    public void U8(int v) => w.Write((byte)v);
    public void U16(int v) => w.Write((ushort)v);
    public void I32(int v) => w.Write(v);
    public void Raw(byte[] b) => w.Write(b);
    public void BVar(string s) { U8(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    public void UsVar(string s) { U16(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(int type, string nv, string ov)
    {
        U8(0xE3); U16(3 + 2 * (nv.Length + ov.Length)); U8(type); BVar(nv); BVar(ov);
    }

    public void EnvChange(int type, byte[] nv, byte[] ov)
    {
        U8(0xE3); U16(3 + nv.Length + ov.Length); U8(type); U8(nv.Length); Raw(nv); U8(ov.Length); Raw(ov);
    }

    public void LoginAck()
    {
        const string prog = "Microsoft SQL Server";
        // The TDS version and server version sent back are fixed, whatever the client requested,
        // whereas SQL Server reports its own build and the TDS version it agreed on with the
        // client.
        U8(0xAD); U16(1 + 4 + 1 + 2 * prog.Length + 4); U8(1);
        Raw(new byte[] { 0x74, 0x00, 0x00, 0x04 }); BVar(prog); Raw(new byte[] { 16, 0, 0x10, 0x00 });
    }

    public void Done(int token, int status, int cmd, long count) { U8(token); U16(status); U16(cmd); w.Write(count); }

    public void Error(int number, string msg, int cls = 16)
    {
        const string server = "STANDIN";
        U8(0xAA); U16(4 + 1 + 1 + 2 + 2 * msg.Length + 1 + 2 * server.Length + 1 + 4);
        // State and line number are always 1 and the procedure name is empty here, whereas SQL
        // Server reports the procedure and line where the error arose.
        I32(number); U8(1); U8(cls); UsVar(msg); BVar(server); BVar(""); I32(1);
    }

    static int DecBytes(int p) => p <= 9 ? 4 : p <= 19 ? 8 : p <= 28 ? 12 : 16;

    public void ColMetadata(List<Col> cols)
    {
        U8(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            // Every column goes out with user type 0 and with flags that mark it only as nullable,
            // while SQL Server sets each column's own nullability, identity and updatability
            // flags.
            I32(0); U16(0x0001);
            switch (c.Kind)
            {
                case K.TinyInt: U8(0x26); U8(1); break;
                case K.SmallInt: U8(0x26); U8(2); break;
                case K.Int: U8(0x26); U8(4); break;
                case K.BigInt: U8(0x26); U8(8); break;
                case K.Real: U8(0x6D); U8(4); break;
                case K.Float: U8(0x6D); U8(8); break;
                case K.Decimal: U8(0x6A); U8(1 + DecBytes(c.Prec)); U8(c.Prec); U8(c.Scale); break;
                case K.Bit: U8(0x68); U8(1); break;
                case K.DateTime: U8(0x6F); U8(8); break;
                // Every text column carries the same fixed collation bytes, where SQL Server sends
                // each column's own collation.
                case K.Text: U8(0xE7); U16(c.Plp ? 0xFFFF : 8000); Raw(Collation); break;
                case K.Binary: U8(0xA5); U16(0xFFFF); break;
            }
            BVar(c.Name);
        }
    }

    public void Row(List<Col> cols, object[] vals)
    {
        U8(0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            var c = cols[i]; var v = vals[i];
            if (v == null)
            {
                if (c.Plp) w.Write(ulong.MaxValue);
                else if (c.Kind == K.Text) U16(0xFFFF);
                else U8(0);
                continue;
            }
            switch (c.Kind)
            {
                case K.TinyInt: U8(1); U8((byte)v); break;
                case K.SmallInt: U8(2); w.Write((short)v); break;
                case K.Int: U8(4); I32((int)v); break;
                case K.BigInt: U8(8); w.Write((long)v); break;
                case K.Real: U8(4); w.Write((float)(double)v); break;
                case K.Float: U8(8); w.Write((double)v); break;
                case K.Bit: U8(1); U8((bool)v ? 1 : 0); break;
                case K.Decimal:
                {
                    var d = (decimal)v; int n = DecBytes(c.Prec);
                    var mag = BigInteger.Abs(new BigInteger(d * (decimal)Math.Pow(10, c.Scale)));
                    var bytes = new byte[n]; mag.TryWriteBytes(bytes, out _, isUnsigned: true);
                    U8(1 + n); U8(d < 0 ? 0 : 1); Raw(bytes); break;
                }
                case K.DateTime:
                {
                    var dt = (DateTime)v; var days = (dt.Date - new DateTime(1900, 1, 1)).Days;
                    var ticks = (uint)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3);
                    U8(8); I32(days); w.Write(ticks); break;
                }
                case K.Text: case K.Binary:
                {
                    var b = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
                    if (!c.Plp) { U16(b.Length); Raw(b); break; }
                    w.Write((ulong)b.Length);
                    if (b.Length > 0) { I32(b.Length); Raw(b); }
                    I32(0); break;
                }
            }
        }
    }
}
