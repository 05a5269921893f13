// Stands in for: Microsoft SQL Server's network side (the TDS 7.x protocol that System.Data.SqlClient speaks).
// One Session per client connection: prelogin (no encryption), login, SQL batches, RPC (sp_executesql),
// transaction manager requests, bulk load; answers are written as TDS tokens.
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

/// <summary>
/// Reads TDS packets from one client socket, joins them into messages, and dispatches each message
/// by packet type to login, batch, RPC, transaction or bulk-load handling; the reply is written as
/// TDS tokens and split into packets of the negotiated size. TdsReader decodes incoming type info
/// and values, and TdsWriter encodes outgoing tokens, column metadata and row values.
/// </summary>
public sealed class SqlError : Exception
{
    public int Number;
    public SqlError(int number, string message) : base(message) { Number = number; }
}

/// <summary>A typed value as TDS carries it.</summary>
public sealed class TdsColumn
{
    public string Name = "";
    public byte Type;          // TDS type token written in COLMETADATA
    public int Length;         // max length for variable types (0xFFFF = max / PLP)
    public byte Precision, Scale;
    public bool Identity;
    public bool Nullable = true;
}

public sealed class TdsWriter
{
    readonly MemoryStream ms = new();
    public void B(byte b) => ms.WriteByte(b);
    public void U16(int v) { B((byte)v); B((byte)(v >> 8)); }
    public void I32(int v) { U16(v & 0xFFFF); U16((v >> 16) & 0xFFFF); }
    public void I64(long v) { I32((int)v); I32((int)(v >> 32)); }
    public void Bytes(byte[] b) => ms.Write(b, 0, b.Length);
    public void BVarChar(string s) { s ??= ""; B((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { s ??= ""; U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public int Length => (int)ms.Length;

    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    public void EnvChange(byte type, string newV, string oldV)
    {
        var t = new TdsWriter(); t.B(type); t.BVarChar(newV); t.BVarChar(oldV);
        B(0xE3); U16(t.Length); Bytes(t.ToArray());
    }
    public void EnvChangeBytes(byte type, byte[] newV, byte[] oldV)
    {
        B(0xE3); U16(1 + 1 + newV.Length + 1 + oldV.Length); B(type);
        B((byte)newV.Length); Bytes(newV); B((byte)oldV.Length); Bytes(oldV);
    }
    public void Message(bool error, int number, string msg, byte cls, string server)
    {
        // The state and the line number are always 1, whereas SQL Server reports the line of the
        // batch where the error occurred.
        var t = new TdsWriter(); t.I32(number); t.B(1); t.B(cls); t.UsVarChar(msg); t.BVarChar(server); t.BVarChar(""); t.I32(1);
        B(error ? (byte)0xAA : (byte)0xAB); U16(t.Length); Bytes(t.ToArray());
    }
    public void Done(byte token, int status, long count, int curcmd = 0xC1)
    {
        B(token); U16(status); U16(curcmd); I64(count);
    }
    public byte[] ToArray() => ms.ToArray();

    public void ColMetadata(IList<TdsColumn> cols)
    {
        B(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            I32(0);
            int flags = (c.Nullable ? 1 : 0) | 0x0008 | (c.Identity ? 0x0010 : 0);
            U16(flags);
            B(c.Type);
            switch (c.Type)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x24: case 0x6E: B((byte)c.Length); break;
                case 0x6A: case 0x6C: B(17); B(c.Precision); B(c.Scale); break;
                case 0xE7: case 0xEF: case 0xA7: case 0xAF: U16(c.Length); Bytes(Collation); break;
                case 0xA5: case 0xAD: U16(c.Length); break;
            }
            BVarChar(c.Name);
        }
    }

    public void Value(TdsColumn c, object v)
    {
        bool isNull = v == null || v is DBNull;
        switch (c.Type)
        {
            case 0x26:
                if (isNull) { B(0); break; }
                B((byte)c.Length);
                long l = Convert.ToInt64(v);
                if (c.Length == 1) B((byte)l); else if (c.Length == 2) U16((int)l); else if (c.Length == 4) I32((int)l); else I64(l);
                break;
            case 0x68:
                if (isNull) { B(0); break; }
                B(1); B(Convert.ToInt64(v) != 0 ? (byte)1 : (byte)0); break;
            case 0x6D:
                if (isNull) { B(0); break; }
                if (c.Length == 4) { B(4); Bytes(BitConverter.GetBytes(Convert.ToSingle(v))); }
                else { B(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); }
                break;
            case 0x6F:
                if (isNull) { B(0); break; }
                {
                    var d = (DateTime)v; var day = d.Date;
                    int days = (int)(day - new DateTime(1900, 1, 1)).TotalDays;
                    long ticks = (long)Math.Round((d - day).TotalMilliseconds * 0.3);
                    if (ticks >= 25920000) { days++; ticks = 0; }
                    B(8); I32(days); I32((int)ticks);
                }
                break;
            case 0x24:
                if (isNull) { B(0); break; }
                B(16); Bytes(((Guid)v).ToByteArray()); break;
            case 0x6A: case 0x6C:
                if (isNull) { B(0); break; }
                {
                    decimal d = Convert.ToDecimal(v);
                    var bi = new System.Numerics.BigInteger(Math.Round(Math.Abs(d) * Pow10(c.Scale)));
                    var mag = bi.ToByteArray(); var buf = new byte[16];
                    Array.Copy(mag, buf, Math.Min(16, mag.Length));
                    B(17); B(d < 0 ? (byte)0 : (byte)1); Bytes(buf);
                }
                break;
            case 0xE7: case 0xA5:
                byte[] data = isNull ? null : (c.Type == 0xE7 ? Encoding.Unicode.GetBytes(v.ToString()) : (byte[])v);
                if (c.Length == 0xFFFF)
                {
                    if (data == null) { I64(-1); break; }
                    I64(data.Length);
                    if (data.Length > 0) { I32(data.Length); Bytes(data); }
                    I32(0);
                }
                else
                {
                    if (data == null) { U16(0xFFFF); break; }
                    U16(data.Length); Bytes(data);
                }
                break;
            default: throw new InvalidOperationException("type " + c.Type);
        }
    }
    static decimal Pow10(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
}

/// <summary>Reads values from a received message.</summary>
public sealed class TdsReader
{
    readonly byte[] buf; public int Pos;
    public TdsReader(byte[] b, int pos = 0) { buf = b; Pos = pos; }
    public bool Eof => Pos >= buf.Length;
    public byte B() => buf[Pos++];
    public int U16() { int v = buf[Pos] | (buf[Pos + 1] << 8); Pos += 2; return v; }
    public int I32() { int v = BitConverter.ToInt32(buf, Pos); Pos += 4; return v; }
    public long I64() { long v = BitConverter.ToInt64(buf, Pos); Pos += 8; return v; }
    public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(buf, Pos, r, 0, n); Pos += n; return r; }
    public string Unicode(int chars) { var s = Encoding.Unicode.GetString(buf, Pos, chars * 2); Pos += chars * 2; return s; }
    public string BVarChar() => Unicode(B());
    public string UsVarChar() => Unicode(U16());

    public sealed class TypeInfo { public byte Type; public int Len; public byte Prec, Scale; }

    public TypeInfo ReadTypeInfo()
    {
        var t = new TypeInfo { Type = B() };
        switch (t.Type)
        {
            case 0x30: t.Len = 1; break; case 0x32: t.Len = 1; break; case 0x34: t.Len = 2; break; case 0x38: t.Len = 4; break;
            case 0x3A: t.Len = 4; break; case 0x3B: t.Len = 4; break; case 0x3C: t.Len = 8; break; case 0x3D: t.Len = 8; break;
            case 0x3E: t.Len = 8; break; case 0x7A: t.Len = 4; break; case 0x7F: t.Len = 8; break; case 0x1F: t.Len = 0; break;
            case 0x24: case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x2F: case 0x27: case 0x2D: case 0x25: t.Len = B(); break;
            case 0x6A: case 0x6C: t.Len = B(); t.Prec = B(); t.Scale = B(); break;
            case 0x28: break;
            case 0x29: case 0x2A: case 0x2B: t.Scale = B(); break;
            case 0xA7: case 0xAF: case 0xE7: case 0xEF: t.Len = U16(); Pos += 5; break;
            case 0xA5: case 0xAD: t.Len = U16(); break;
            case 0xF1: t.Len = 0xFFFF; if (B() != 0) { BVarChar(); BVarChar(); UsVarChar(); } break;
            case 0x23: case 0x63: t.Len = I32(); Pos += 5; break;
            case 0x22: t.Len = I32(); break;
            default: throw new SqlError(8009, "Tipo TDS no soportado por el sustituto: 0x" + t.Type.ToString("X2"));
        }
        return t;
    }

    byte[] ReadPlp()
    {
        long total = I64();
        if (total == -1) return null;
        var ms = new MemoryStream();
        while (true) { int n = I32(); if (n == 0) break; ms.Write(buf, Pos, n); Pos += n; }
        return ms.ToArray();
    }

    /// <summary>Reads one value of the given type; returns .NET values (long, double, decimal, string, byte[], DateTime, Guid, bool) or DBNull.</summary>
    public object ReadValue(TypeInfo t, bool rowContext = false)
    {
        switch (t.Type)
        {
            case 0x1F: return DBNull.Value;
            case 0x30: return (long)B();
            case 0x32: return B() != 0;
            case 0x34: return (long)(short)U16();
            case 0x38: return (long)I32();
            case 0x7F: return I64();
            case 0x3B: { var v = BitConverter.ToSingle(buf, Pos); Pos += 4; return (double)v; }
            case 0x3E: { var v = BitConverter.ToDouble(buf, Pos); Pos += 8; return v; }
            case 0x3C: return Money(8);
            case 0x7A: return Money(4);
            case 0x3D: return DateTimeVal(8);
            case 0x3A: return DateTimeVal(4);
            case 0x26:
                {
                    int n = B(); if (n == 0) return DBNull.Value;
                    return n switch { 1 => (long)B(), 2 => (long)(short)U16(), 4 => (long)I32(), _ => I64() };
                }
            case 0x68: { int n = B(); if (n == 0) return DBNull.Value; return B() != 0; }
            case 0x6D:
                {
                    int n = B(); if (n == 0) return DBNull.Value;
                    if (n == 4) { var v = BitConverter.ToSingle(buf, Pos); Pos += 4; return (double)v; }
                    var d = BitConverter.ToDouble(buf, Pos); Pos += 8; return d;
                }
            case 0x6E: { int n = B(); if (n == 0) return DBNull.Value; return Money(n); }
            case 0x6F: { int n = B(); if (n == 0) return DBNull.Value; return DateTimeVal(n); }
            case 0x24: { int n = B(); if (n == 0) return DBNull.Value; return new Guid(Bytes(16)); }
            case 0x6A: case 0x6C:
                {
                    int n = B(); if (n == 0) return DBNull.Value;
                    bool pos = B() == 1; var mag = Bytes(n - 1);
                    var m2 = new byte[mag.Length + 1]; Array.Copy(mag, m2, mag.Length);
                    var bi = new System.Numerics.BigInteger(m2);
                    decimal d = (decimal)bi; for (int i = 0; i < t.Scale; i++) d /= 10;
                    return pos ? d : -d;
                }
            case 0x28: { int n = B(); if (n == 0) return DBNull.Value; return new DateTime(1, 1, 1).AddDays(U24()); }
            case 0x29: { int n = B(); if (n == 0) return DBNull.Value; return new DateTime(1900, 1, 1).AddTicks(TimeTicks(n, t.Scale)); }
            case 0x2A: case 0x2B:
                {
                    int n = B(); if (n == 0) return DBNull.Value;
                    int tl = n - 3 - (t.Type == 0x2B ? 2 : 0);
                    long ticks = TimeTicks(tl, t.Scale); int days = U24();
                    if (t.Type == 0x2B) Pos += 2;
                    return new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks);
                }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD: case 0xF1:
                {
                    byte[] data;
                    if (t.Len == 0xFFFF) data = ReadPlp();
                    else { int n = U16(); data = n == 0xFFFF ? null : Bytes(n); }
                    if (data == null) return DBNull.Value;
                    if (t.Type == 0xE7 || t.Type == 0xEF || t.Type == 0xF1) return Encoding.Unicode.GetString(data);
                    if (t.Type == 0xA7 || t.Type == 0xAF) return Encoding.Latin1.GetString(data);
                    return data;
                }
            case 0x2F: case 0x27: case 0x2D: case 0x25:
                {
                    int n = B(); if (n == 0xFF) return DBNull.Value; var data = Bytes(n);
                    return t.Type == 0x2D || t.Type == 0x25 ? data : Encoding.Latin1.GetString(data);
                }
            case 0x23: case 0x63: case 0x22:
                {
                    if (rowContext) { int pl = B(); if (pl == 0) return DBNull.Value; Pos += pl + 8; }
                    int n = I32(); if (n == -1) return DBNull.Value; var data = Bytes(n);
                    if (t.Type == 0x63) return Encoding.Unicode.GetString(data);
                    if (t.Type == 0x23) return Encoding.Latin1.GetString(data);
                    return data;
                }
        }
        throw new SqlError(8009, "Tipo TDS no soportado: 0x" + t.Type.ToString("X2"));
    }
    int U24() { int v = buf[Pos] | (buf[Pos + 1] << 8) | (buf[Pos + 2] << 16); Pos += 3; return v; }
    long TimeTicks(int n, int scale)
    {
        long v = 0; for (int i = 0; i < n; i++) v |= (long)buf[Pos + i] << (8 * i); Pos += n;
        for (int i = scale; i < 7; i++) v *= 10; return v;
    }
    object Money(int n)
    {
        long v; if (n == 4) v = I32(); else { long hi = I32(); long lo = (uint)I32(); v = (hi << 32) | lo; }
        return v / 10000m;
    }
    object DateTimeVal(int n)
    {
        if (n == 4) { int days = U16(); int mins = U16(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
        int d = I32(); uint ticks = (uint)I32();
        return new DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(ticks / 0.3));
    }
}

public sealed class Session
{
    readonly NetworkStream net; readonly Server server; public readonly Engine Engine;
    int packetSize = 4096;
    public Session(TcpClient c, Server s) { net = c.GetStream(); server = s; Engine = new Engine(s); }

    (byte type, byte status, byte[] data)? ReadMessage()
    {
        var ms = new MemoryStream(); byte type = 0, status = 0; var hdr = new byte[8];
        while (true)
        {
            if (!ReadFull(hdr, 8)) return null;
            type = hdr[0]; status |= hdr[1];
            int len = (hdr[2] << 8) | hdr[3];
            var body = new byte[len - 8];
            if (!ReadFull(body, body.Length)) return null;
            ms.Write(body);
            if ((hdr[1] & 1) != 0) break;
        }
        return (type, status, ms.ToArray());
    }
    bool ReadFull(byte[] b, int n)
    {
        int off = 0;
        while (off < n) { int r = net.Read(b, off, n - off); if (r <= 0) return false; off += r; }
        return true;
    }
    void Send(byte type, byte[] payload)
    {
        int max = packetSize - 8, off = 0; byte id = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            bool last = off + n >= payload.Length;
            var p = new byte[n + 8];
            // The SPID and window bytes of the packet header are left zero, where SQL Server puts
            // the session id.
            p[0] = type; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
            Array.Copy(payload, off, p, 8, n);
            net.Write(p, 0, p.Length);
            off += n;
        } while (off < payload.Length);
        net.Flush();
    }

    public void Run()
    {
        while (true)
        {
            var m = ReadMessage();
            if (m == null) break;
            var (type, status, data) = m.Value;
            var w = new TdsWriter();
            try
            {
                if ((status & 0x08) != 0 || (status & 0x10) != 0) Engine.ResetConnection();
                switch (type)
                {
                    case 18: Send(4, PreloginResponse()); continue;
                    case 16: Login(data, w); break;
                    case 1: { var r = new TdsReader(data); SkipAllHeaders(r); Engine.ExecuteBatch(r.Unicode((data.Length - r.Pos) / 2), null, w, false); break; }
                    case 3: Rpc(data, w); break;
                    case 14: TransactionManager(data, w); break;
                    case 7: Engine.BulkLoad(new TdsReader(data), w); break;
                    case 6: w.Done(0xFD, 0x20, 0); break;
                    default: w.Message(true, 4002, "Tipo de paquete no soportado " + type, 16, server.Name); w.Done(0xFD, 2, 0); break;
                }
            }
            catch (SqlError e) { w = new TdsWriter(); w.Message(true, e.Number, e.Message, 16, server.Name); w.Done(0xFD, 2, 0); }
            catch (Exception e) { Console.Error.WriteLine(e); w = new TdsWriter(); w.Message(true, 50000, e.Message, 16, server.Name); w.Done(0xFD, 2, 0); }
            Send(4, w.ToArray());
        }
        Engine.Dispose();
    }

    static void SkipAllHeaders(TdsReader r)
    {
        int total = BitConverter.ToInt32(r.Bytes(4), 0);
        r.Pos += total - 4;
    }

    byte[] PreloginResponse()
    {
        // VERSION, ENCRYPTION (NOT_SUP), INSTOPT, THREADID, MARS, terminator
        var opts = new List<(byte, byte[])> {
            (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
        int off = opts.Count * 5 + 1; var head = new List<byte>(); var body = new List<byte>();
        foreach (var (tok, val) in opts)
        {
            head.Add(tok); head.Add((byte)(off >> 8)); head.Add((byte)off); head.Add((byte)(val.Length >> 8)); head.Add((byte)val.Length);
            body.AddRange(val); off += val.Length;
        }
        head.Add(0xFF); head.AddRange(body); return head.ToArray();
    }

    void Login(byte[] d, TdsWriter w)
    {
        var r = new TdsReader(d);
        int reqPacket = BitConverter.ToInt32(d, 8);
        string Str(int at) { int ib = BitConverter.ToUInt16(d, at), cch = BitConverter.ToUInt16(d, at + 2); return Encoding.Unicode.GetString(d, ib, cch * 2); }
        // The password field of the login record is never read or passed on, so no password check
        // happens here, unlike SQL Server, which authenticates the login.
        string user = Str(40), db = Str(68);
        if (string.IsNullOrEmpty(db)) db = server.DefaultDatabase;
        Engine.Login(user, db);
        if (reqPacket >= 512 && reqPacket <= 32767) packetSize = reqPacket;
        w.EnvChange(1, db, "master");
        w.EnvChangeBytes(7, TdsWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.Message(false, 5701, "Changed database context to '" + db + "'.", 0, server.Name);
        var la = new TdsWriter();
        // The protocol and server version sent in this acknowledgement are fixed and do not depend
        // on the TDS version the client requested, which SQL Server negotiates.
        la.B(1); la.B(0x74); la.B(0); la.B(0); la.B(4); la.BVarChar("Microsoft SQL Server"); la.B(15); la.B(0); la.B(0x07); la.B(0xD0);
        w.B(0xAD); w.U16(la.Length); w.Bytes(la.ToArray());
        w.EnvChange(4, packetSize.ToString(), "4096");
        w.Done(0xFD, 0, 0, 0);
    }

    void TransactionManager(byte[] d, TdsWriter w)
    {
        var r = new TdsReader(d); SkipAllHeaders(r);
        int req = r.U16();
        switch (req)
        {
            case 5: // begin
                Engine.BeginTransaction();
                w.EnvChangeBytes(8, BitConverter.GetBytes(Engine.TxId), Array.Empty<byte>());
                break;
            case 7: case 8: // commit / rollback
                {
                    string name = r.Eof ? "" : r.BVarChar();
                    bool beginNew = false;
                    if (!r.Eof) { byte flags = r.B(); beginNew = (flags & 1) != 0; }
                    long old = Engine.TxId;
                    if (req == 7) Engine.Commit(); else Engine.Rollback(name);
                    if (Engine.TxId == 0 || req == 7 || name == "")
                        w.EnvChangeBytes((byte)(req == 7 ? 9 : 10), Array.Empty<byte>(), BitConverter.GetBytes(old));
                    if (beginNew) { Engine.BeginTransaction(); w.EnvChangeBytes(8, BitConverter.GetBytes(Engine.TxId), Array.Empty<byte>()); }
                }
                break;
            case 9: Engine.Save(r.BVarChar()); break;
            // Only begin, commit, rollback and save requests are handled; SQL Server's other
            // transaction manager requests, such as those for distributed transactions, raise
            // error 8009 here.
            default: throw new SqlError(8009, "Petición de transacción no soportada " + req);
        }
        w.Done(0xFD, 0, 0);
    }

    static readonly Dictionary<int, string> ProcIds = new() { [10] = "sp_executesql", [11] = "sp_prepare", [12] = "sp_execute", [13] = "sp_prepexec", [15] = "sp_unprepare" };

    void Rpc(byte[] d, TdsWriter w)
    {
        var r = new TdsReader(d); SkipAllHeaders(r);
        while (!r.Eof)
        {
            int nl = r.U16(); string proc;
            if (nl == 0xFFFF) { int id = r.U16(); proc = ProcIds.TryGetValue(id, out var p) ? p : "proc#" + id; }
            else proc = r.Unicode(nl);
            r.U16(); // option flags
            var pars = new List<(string name, object value, bool output)>();
            while (!r.Eof)
            {
                byte next = d[r.Pos];
                if (next == 0x80 || next == 0xFF || next == 0xFE) { r.Pos++; break; }
                string name = r.BVarChar(); byte st = r.B();
                var ti = r.ReadTypeInfo();
                pars.Add((name, r.ReadValue(ti), (st & 1) != 0));
            }
            Engine.ExecuteRpc(proc, pars, w);
        }
    }
}
