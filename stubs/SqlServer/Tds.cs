// Stand-in for Microsoft SQL Server: the TDS 7.4 wire protocol as System.Data.SqlClient (Mono 6.8) speaks it,
// without TLS. Requests are handed to Session (T-SQL run on SQLite); answers are written as TDS tokens.
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

sealed class TdsConnection
{
    readonly NetworkStream _net;
    int _packetSize = 4096;
    readonly Session _session;
    byte _lastStatus;

    public TdsConnection(TcpClient client, Engine engine)
    {
        _net = client.GetStream();
        _session = new Session(engine);
    }

    // one whole message (packets joined until EOM); returns type, or -1 at end of stream
    int ReadMessage(out byte[] data)
    {
        var ms = new MemoryStream();
        int type = -1;
        bool first = true;
        while (true)
        {
            var hdr = new byte[8];
            if (!ReadExact(hdr, 8)) { data = null; return -1; }
            int len = (hdr[2] << 8) | hdr[3];
            var body = new byte[len - 8];
            if (!ReadExact(body, body.Length)) { data = null; return -1; }
            if (first) { type = hdr[0]; _lastStatus = hdr[1]; first = false; }
            ms.Write(body, 0, body.Length);
            if ((hdr[1] & 1) != 0) break;
        }
        data = ms.ToArray();
        return type;
    }

    bool ReadExact(byte[] buf, int n)
    {
        int off = 0;
        while (off < n)
        {
            int r = _net.Read(buf, off, n - off);
            if (r <= 0) return false;
            off += r;
        }
        return true;
    }

    void Send(byte type, byte[] payload)
    {
        int max = _packetSize - 8;
        int off = 0;
        byte pid = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            bool last = off + n >= payload.Length;
            var pkt = new byte[n + 8];
            pkt[0] = type; pkt[1] = (byte)(last ? 1 : 0);
            pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            pkt[6] = pid++;
            Buffer.BlockCopy(payload, off, pkt, 8, n);
            _net.Write(pkt, 0, pkt.Length);
            off += n;
        } while (off < payload.Length);
        _net.Flush();
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                int type = ReadMessage(out var data);
                if (type < 0) break;
                if ((_lastStatus & 0x08) != 0 || (_lastStatus & 0x10) != 0) _session.Reset();
                byte[] answer;
                try
                {
                    switch (type)
                    {
                        case 0x12: answer = PreloginAnswer(); break;
                        case 0x10: answer = Login(data); break;
                        case 0x01: answer = Batch(data); break;
                        case 0x03: answer = Rpc(data); break;
                        case 0x0E: answer = TransactionManager(data); break;
                        // An attention request gets only a DONE with the attention-acknowledged
                        // bit (0x20) and cancels nothing, because every earlier request was
                        // answered in full before this one was read; SQL Server cancels the
                        // request still running.
                        case 0x06: { var w = new TokenWriter(); w.Done(0x20, 0, 0); answer = w.ToArray(); break; }
                        default: throw new InvalidOperationException("unknown TDS packet type " + type);
                    }
                }
                catch (Exception ex) when (type is 0x01 or 0x03)
                {
                    // a request the stand-in could not read: answer with an error, keep the connection
                    Console.Error.WriteLine(ex);
                    var w = new TokenWriter();
                    w.Error(50000, "The stand-in could not process the request: " + ex.Message, 16);
                    w.Done(0x02, 0, 0);
                    answer = w.ToArray();
                }
                Send(4, answer);
            }
        }
        catch (IOException) { }
        catch (Exception ex) { Console.Error.WriteLine("connection ended: " + ex); }
        finally { _session.Dispose(); _net.Dispose(); }
    }

    static byte[] PreloginAnswer()
    {
        // options: VERSION, ENCRYPTION=2 (not supported), INSTOPT, THREADID, MARS=0
        var opts = new (byte tok, byte[] val)[]
        {
            (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }),
            (1, new byte[] { 2 }),
            (2, new byte[] { 0 }),
            (3, new byte[] { 0, 0, 0, 0 }),
            (4, new byte[] { 0 }),
        };
        var ms = new MemoryStream();
        int offset = opts.Length * 5 + 1;
        foreach (var (tok, val) in opts)
        {
            ms.WriteByte(tok); ms.WriteByte((byte)(offset >> 8)); ms.WriteByte((byte)offset);
            ms.WriteByte((byte)(val.Length >> 8)); ms.WriteByte((byte)val.Length);
            offset += val.Length;
        }
        ms.WriteByte(0xFF);
        foreach (var (_, val) in opts) ms.Write(val);
        return ms.ToArray();
    }

    byte[] Login(byte[] d)
    {
        int packetSize = BitConverter.ToInt32(d, 8);
        string Str(int at) { int off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2); return Encoding.Unicode.GetString(d, off, len * 2); }
        // Only the database name is read from the login record, and the user name and password are
        // never checked, so a login fails only when _session.Login throws; SQL Server
        // authenticates every login.
        string db = Str(68);
        var w = new TokenWriter();
        try { _session.Login(db); }
        catch (SqlError e) { w.Error(e.Number, e.Message, 14); w.Done(0x02, 0, 0); return w.ToArray(); }
        w.EnvChange(1, _session.CurrentDatabase, "master");
        w.Info(5701, "Changed database context to '" + _session.CurrentDatabase + "'.", 0, 2);
        w.EnvChangeBytes(7, new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 }, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.LoginAck();
        if (packetSize >= 512 && packetSize <= 32767) _packetSize = packetSize;
        w.EnvChange(4, _packetSize.ToString(), "4096");
        w.Done(0, 0, 0);
        return w.ToArray();
    }

    static int SkipAllHeaders(byte[] d)
    {
        return BitConverter.ToInt32(d, 0);
    }

    byte[] Batch(byte[] d)
    {
        int off = SkipAllHeaders(d);
        string sql = Encoding.Unicode.GetString(d, off, d.Length - off);
        var w = new TokenWriter();
        _session.ExecuteBatch(sql, null, w, false);
        return w.ToArray();
    }

    byte[] Rpc(byte[] d)
    {
        int p = SkipAllHeaders(d);
        var w = new TokenWriter();
        ushort nameLen = BitConverter.ToUInt16(d, p); p += 2;
        string procName;
        if (nameLen == 0xFFFF) { int id = BitConverter.ToUInt16(d, p); p += 2; procName = id == 10 ? "sp_executesql" : "#" + id; }
        else { procName = Encoding.Unicode.GetString(d, p, nameLen * 2); p += nameLen * 2; }
        p += 2; // option flags
        var args = new List<(string name, object value, string type)>();
        try
        {
            while (p < d.Length)
            {
                int nl = d[p++];
                string name = Encoding.Unicode.GetString(d, p, nl * 2); p += nl * 2;
                p++; // status flags
                var (value, type) = ParamReader.Read(d, ref p);
                args.Add((name, value, type));
            }
        }
        catch (SqlError e)
        {
            w.Error(e.Number, e.Message, 16); w.DoneProc(0xFE, 0x02, 0, 0); return w.ToArray();
        }
        string pn = procName.ToLowerInvariant();
        // Only sp_executesql runs here. Any other procedure name or procedure number ends in error
        // 2812, where SQL Server runs any procedure that exists.
        if (pn.EndsWith("sp_executesql"))
        {
            string stmt = args.Count > 0 ? args[0].value as string : null;
            var vars = new Dictionary<string, (object, string)>(StringComparer.OrdinalIgnoreCase);
            // The second argument, the parameter declaration list, is skipped unread. Each
            // variable takes its type from the RPC type info, not from the declared type as in SQL
            // Server.
            foreach (var a in args.Skip(2)) vars[a.name.TrimStart('@')] = (a.value, a.type);
            _session.ExecuteBatch(stmt ?? "", vars, w, true);
        }
        else
        {
            w.Error(2812, "Could not find stored procedure '" + procName + "'.", 16);
            w.DoneProc(0xFE, 0x02, 0, 0);
        }
        return w.ToArray();
    }

    byte[] TransactionManager(byte[] d)
    {
        int p = SkipAllHeaders(d);
        int req = BitConverter.ToUInt16(d, p);
        var w = new TokenWriter();
        try
        {
            // The isolation level and name sent with a begin request are ignored. Other requests,
            // such as saving a transaction point, change nothing and get a plain DONE, where SQL
            // Server carries them out.
            switch (req)
            {
                case 5: { long id = _session.BeginTransaction(); w.EnvChangeBytes(8, BitConverter.GetBytes(id), Array.Empty<byte>()); break; }
                case 7: { long id = _session.CommitTransaction(); w.EnvChangeBytes(9, Array.Empty<byte>(), BitConverter.GetBytes(id)); break; }
                case 8: { long id = _session.RollbackTransaction(); w.EnvChangeBytes(10, Array.Empty<byte>(), BitConverter.GetBytes(id)); break; }
                default: break;
            }
            w.Done(0, 0, 0);
        }
        catch (SqlError e) { w.Error(e.Number, e.Message, 16); w.Done(0x02, 0, 0); }
        return w.ToArray();
    }
}

sealed class SqlError : Exception
{
    public int Number { get; }
    public SqlError(int number, string message) : base(message) { Number = number; Last = this; }

    // the last one raised on this thread: SQLite wraps an error raised inside a function into its own exception
    [ThreadStatic] public static SqlError Last;
}

// reads one RPC parameter value (TYPE_INFO + value) into a CLR value; returns the T-SQL type name beside it
static class ParamReader
{
    public static (object, string) Read(byte[] d, ref int p)
    {
        byte t = d[p++];
        switch (t)
        {
            case 0x26: // INTN
            {
                int len = d[p++]; int vl = d[p++];
                object v = vl switch { 0 => null, 1 => (long)d[p], 2 => (long)BitConverter.ToInt16(d, p), 4 => (long)BitConverter.ToInt32(d, p), _ => BitConverter.ToInt64(d, p) };
                p += vl;
                return (v, len == 8 ? "bigint" : len == 1 ? "tinyint" : len == 2 ? "smallint" : "int");
            }
            case 0x30: { long v = d[p]; p += 1; return (v, "tinyint"); }
            case 0x34: { long v = BitConverter.ToInt16(d, p); p += 2; return (v, "smallint"); }
            case 0x38: { long v = BitConverter.ToInt32(d, p); p += 4; return (v, "int"); }
            case 0x7F: { long v = BitConverter.ToInt64(d, p); p += 8; return (v, "bigint"); }
            case 0x32: { long v = d[p]; p += 1; return (v, "bit"); }
            case 0x68: // BITN
            {
                p++; int vl = d[p++]; object v = vl == 0 ? null : (long)d[p]; p += vl; return (v, "bit");
            }
            case 0x6D: // FLTN
            {
                p++; int vl = d[p++];
                object v = vl == 0 ? null : vl == 4 ? (double)BitConverter.ToSingle(d, p) : BitConverter.ToDouble(d, p);
                p += vl; return (v, "float");
            }
            case 0x3E: { double v = BitConverter.ToDouble(d, p); p += 8; return (v, "float"); }
            case 0x6A: case 0x6C: // DECIMALN / NUMERICN
            {
                p++; int prec = d[p++]; int scale = d[p++]; int vl = d[p++];
                object v = null;
                if (vl > 0)
                {
                    bool pos = d[p] == 1;
                    var mag = new System.Numerics.BigInteger(d.AsSpan(p + 1, vl - 1), isUnsigned: true, isBigEndian: false);
                    decimal m = (decimal)mag;
                    for (int i = 0; i < scale; i++) m /= 10m;
                    // Decimal and numeric parameters become double here, so digits beyond double
                    // precision are lost; SQL Server keeps the exact value.
                    v = (double)(pos ? m : -m);
                }
                p += vl; return (v, $"decimal({prec},{scale})");
            }
            case 0x6E: // MONEYN
            {
                p++; int vl = d[p++]; object v = null;
                if (vl == 4) v = BitConverter.ToInt32(d, p) / 10000.0;
                else if (vl == 8) v = (((long)BitConverter.ToInt32(d, p) << 32) | BitConverter.ToUInt32(d, p + 4)) / 10000.0;
                p += vl; return (v, "money");
            }
            case 0x6F: // DATETIMN
            {
                p++; int vl = d[p++]; object v = null;
                if (vl == 8) v = Values.DateToText(new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, p)).AddMilliseconds(BitConverter.ToUInt32(d, p + 4) * 10.0 / 3.0));
                else if (vl == 4) v = Values.DateToText(new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d, p)).AddMinutes(BitConverter.ToUInt16(d, p + 2)));
                p += vl; return (v, "datetime");
            }
            case 0x28: // DATEN
            {
                int vl = d[p++]; object v = null;
                if (vl == 3) v = Values.DateToText(new DateTime(1, 1, 1).AddDays(d[p] | d[p + 1] << 8 | d[p + 2] << 16));
                p += vl; return (v, "date");
            }
            case 0x29: case 0x2A: case 0x2B: // TIMEN, DATETIME2N, DATETIMEOFFSETN
            {
                int scale = d[p++]; int vl = d[p++]; object v = null;
                if (vl > 0)
                {
                    int tl = t == 0x29 ? vl : (t == 0x2A ? vl - 3 : vl - 5);
                    long ticks = 0; for (int i = tl - 1; i >= 0; i--) ticks = (ticks << 8) | d[p + i];
                    for (int i = scale; i < 7; i++) ticks *= 10;
                    if (t == 0x29) v = TimeSpan.FromTicks(ticks).ToString();
                    else
                    {
                        // For DATETIMEOFFSETN the offset stored after the date is never read and
                        // the value is typed datetime2, so the offset is lost, unlike SQL Server.
                        int days = d[p + tl] | d[p + tl + 1] << 8 | d[p + tl + 2] << 16;
                        v = Values.DateToText(new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks));
                    }
                }
                p += vl; return (v, t == 0x29 ? "time" : "datetime2");
            }
            case 0x24: // GUID
            {
                p++; int vl = d[p++]; object v = vl == 16 ? new Guid(d.AsSpan(p, 16)).ToString().ToUpperInvariant() : null; p += vl; return (v, "uniqueidentifier");
            }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: // NVARCHAR NCHAR VARCHAR CHAR
            {
                int max = BitConverter.ToUInt16(d, p); p += 2; p += 5;
                bool uni = t == 0xE7 || t == 0xEF;
                byte[] raw = max == 0xFFFF ? ReadPlp(d, ref p) : ReadUs(d, ref p);
                object v = raw == null ? null : uni ? Encoding.Unicode.GetString(raw) : Encoding.Latin1.GetString(raw);
                return (v, uni ? "nvarchar" : "varchar");
            }
            case 0xA5: case 0xAD: // VARBINARY BINARY
            {
                int max = BitConverter.ToUInt16(d, p); p += 2;
                byte[] raw = max == 0xFFFF ? ReadPlp(d, ref p) : ReadUs(d, ref p);
                return (raw, "varbinary");
            }
            case 0x63: case 0x23: case 0x22: // NTEXT TEXT IMAGE: max length, collation, then a 4-byte length and the bytes
            {
                p += 4;
                if (t != 0x22) p += 5;
                int vl = BitConverter.ToInt32(d, p); p += 4;
                if (vl < 0) return (null, t == 0x63 ? "ntext" : t == 0x23 ? "text" : "image");
                var raw = d.AsSpan(p, vl).ToArray(); p += vl;
                return t == 0x63 ? (Encoding.Unicode.GetString(raw), "ntext") : t == 0x23 ? (Encoding.Latin1.GetString(raw), "text") : (raw, "image");
            }
            // Other parameter types, such as table-valued, xml or sql_variant, fail here with
            // error 8016, though SQL Server accepts them.
            default:
                throw new SqlError(8016, $"The incoming parameter type 0x{t:X2} is not supported.");
        }
    }

    static byte[] ReadUs(byte[] d, ref int p)
    {
        int l = BitConverter.ToUInt16(d, p); p += 2;
        if (l == 0xFFFF) return null;
        var r = d.AsSpan(p, l).ToArray(); p += l; return r;
    }

    static byte[] ReadPlp(byte[] d, ref int p)
    {
        ulong total = BitConverter.ToUInt64(d, p); p += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true)
        {
            int l = BitConverter.ToInt32(d, p); p += 4;
            if (l == 0) break;
            ms.Write(d, p, l); p += l;
        }
        return ms.ToArray();
    }
}

// TDS token stream writer
sealed class TokenWriter
{
    readonly MemoryStream _ms = new();
    public byte[] ToArray() => _ms.ToArray();
    public long Length => _ms.Length;

    void B(byte b) => _ms.WriteByte(b);
    void U16(int v) { B((byte)v); B((byte)(v >> 8)); }
    void I32(int v) => _ms.Write(BitConverter.GetBytes(v));
    void I64(long v) => _ms.Write(BitConverter.GetBytes(v));
    void BVar(string s) { B((byte)s.Length); _ms.Write(Encoding.Unicode.GetBytes(s)); }
    void UsVar(string s) { U16(s.Length); _ms.Write(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, string nv, string ov)
    {
        var n = Encoding.Unicode.GetBytes(nv); var o = Encoding.Unicode.GetBytes(ov);
        B(0xE3); U16(1 + 1 + n.Length + 1 + o.Length); B(type);
        B((byte)nv.Length); _ms.Write(n); B((byte)ov.Length); _ms.Write(o);
    }

    public void EnvChangeBytes(byte type, byte[] nv, byte[] ov)
    {
        B(0xE3); U16(1 + 1 + nv.Length + 1 + ov.Length); B(type);
        B((byte)nv.Length); _ms.Write(nv); B((byte)ov.Length); _ms.Write(ov);
    }

    void Message(byte token, int number, string msg, byte cls, byte state)
    {
        const string server = "SQLSTANDIN";
        int len = 4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 4;
        // Each message carries an empty procedure name and line number 1, where SQL Server reports
        // the procedure and the line the message came from.
        B(token); U16(len); I32(number); B(state); B(cls); UsVar(msg); BVar(server); BVar(""); I32(1);
    }

    public void Info(int number, string msg, byte cls, byte state) => Message(0xAB, number, msg, cls, state);
    public void Error(int number, string msg, byte cls) => Message(0xAA, number, msg, cls, 1);

    public void LoginAck()
    {
        const string prog = "Microsoft SQL Server";
        B(0xAD); U16(1 + 4 + 1 + prog.Length * 2 + 4);
        B(1); B(0x74); B(0); B(0); B(4); BVar(prog); B(15); B(0); B(0x07); B(0xD0);
    }

    public void Done(ushort status, ushort curCmd, long count) { B(0xFD); U16(status); U16(curCmd); I64(count); }
    public void DoneProc(byte token, ushort status, ushort curCmd, long count) { B(token); U16(status); U16(curCmd); I64(count); }
    public void ReturnStatus(int v) { B(0x79); I32(v); }

    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    public void ColMetadata(IList<ResultColumn> cols)
    {
        B(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            // Every column is declared nullable whatever its table says, while SQL Server reports
            // each column's real nullability.
            I32(0); U16(0x0001 | 0x0008); // nullable, updateable unknown
            switch (c.Kind)
            {
                case ColKind.Int: B(0x26); B(4); break;
                case ColKind.BigInt: B(0x26); B(8); break;
                case ColKind.SmallInt: B(0x26); B(2); break;
                case ColKind.TinyInt: B(0x26); B(1); break;
                case ColKind.Bit: B(0x68); B(1); break;
                case ColKind.Float: B(0x6D); B(8); break;
                case ColKind.Real: B(0x6D); B(4); break;
                case ColKind.DateTime: B(0x6F); B(8); break;
                case ColKind.Decimal: B(0x6A); B(17); B((byte)c.Precision); B((byte)c.Scale); break;
                case ColKind.Money: B(0x6E); B(8); break;
                case ColKind.NVarChar: B(0xE7); U16(c.MaxBytes); _ms.Write(Collation); break;
                case ColKind.NVarCharMax: B(0xE7); U16(0xFFFF); _ms.Write(Collation); break;
                case ColKind.VarBinary: B(0xA5); U16(8000); break;
                case ColKind.VarBinaryMax: B(0xA5); U16(0xFFFF); break;
                case ColKind.Guid: B(0x24); B(16); break;
            }
            BVar(c.Name ?? "");
        }
    }

    public void Row(IList<ResultColumn> cols, object[] vals)
    {
        B(0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            var v = vals[i];
            var c = cols[i];
            if (v == null || v is DBNull)
            {
                switch (c.Kind)
                {
                    case ColKind.NVarChar: case ColKind.VarBinary: U16(0xFFFF); break;
                    case ColKind.NVarCharMax: case ColKind.VarBinaryMax: I64(-1); break;
                    default: B(0); break;
                }
                continue;
            }
            switch (c.Kind)
            {
                case ColKind.Int: B(4); I32((int)Values.ToLong(v)); break;
                case ColKind.BigInt: B(8); I64(Values.ToLong(v)); break;
                case ColKind.SmallInt: B(2); U16((short)Values.ToLong(v)); break;
                case ColKind.TinyInt: B(1); B((byte)Values.ToLong(v)); break;
                case ColKind.Bit: B(1); B((byte)(Values.ToBool(v) ? 1 : 0)); break;
                case ColKind.Float: B(8); _ms.Write(BitConverter.GetBytes(Values.ToDouble(v))); break;
                case ColKind.Real: B(4); _ms.Write(BitConverter.GetBytes((float)Values.ToDouble(v))); break;
                case ColKind.Money:
                {
                    long m = (long)Math.Round(Values.ToDecimal(v) * 10000m);
                    B(8); I32((int)(m >> 32)); I32((int)(m & 0xFFFFFFFF)); break;
                }
                case ColKind.DateTime:
                {
                    var dt = Values.ToDate(v);
                    var day = (int)(dt.Date - new DateTime(1900, 1, 1)).TotalDays;
                    var ticks = (uint)Math.Round((dt - dt.Date).TotalMilliseconds * 0.3);
                    B(8); I32(day); I32((int)ticks); break;
                }
                case ColKind.Decimal:
                {
                    decimal m = Math.Round(Values.ToDecimal(v), c.Scale);
                    for (int k = 0; k < c.Scale; k++) m *= 10m;
                    var bi = new System.Numerics.BigInteger(Math.Abs(decimal.Truncate(m)));
                    var bytes = new byte[16];
                    bi.TryWriteBytes(bytes, out _, isUnsigned: true);
                    B(17); B((byte)(m < 0 ? 0 : 1)); _ms.Write(bytes); break;
                }
                case ColKind.NVarChar:
                {
                    var b = Encoding.Unicode.GetBytes(Values.ToText(v));
                    U16(b.Length); _ms.Write(b); break;
                }
                case ColKind.NVarCharMax: Plp(Encoding.Unicode.GetBytes(Values.ToText(v))); break;
                case ColKind.VarBinary: { var b = (byte[])v; U16(b.Length); _ms.Write(b); break; }
                case ColKind.VarBinaryMax: Plp((byte[])v); break;
                case ColKind.Guid: B(16); _ms.Write(Guid.Parse(Values.ToText(v)).ToByteArray()); break;
            }
        }
    }

    void Plp(byte[] b)
    {
        I64(b.Length);
        if (b.Length > 0) { I32(b.Length); _ms.Write(b); }
        I32(0);
    }
}
