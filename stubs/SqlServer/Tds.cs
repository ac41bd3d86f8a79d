// Stand-in for Microsoft SQL Server: the TDS 7.4 protocol as System.Data.SqlClient speaks it
// (PRELOGIN without encryption, LOGIN7, SQL batch, RPC sp_executesql, transaction requests, attention).
using System.Buffers.Binary;
using System.Globalization;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

class TdsConnection
{
    const int PacketSize = 4096;
    static readonly byte[] Collation = { 0x1F, 0x04, 0xD0, 0x00, 0x00 };
    readonly Stream net;
    readonly Catalog cat;
    readonly string user, password;
    Session session;
    string loginDb;
    long txId;

    public TdsConnection(TcpClient client, Catalog cat, string user, string password)
    {
        net = client.GetStream();
        this.cat = cat; this.user = user; this.password = password;
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, status, data) = ReadMessage();
                if (data == null) break;
                // On a reset flag, this stub only rolls back (0x08) and switches back to the login
                // database. SQL Server's connection reset also clears temporary tables, SET
                // options and other session state.
                if ((status & 0x18) != 0 && session != null && loginDb != null)
                {
                    if ((status & 0x08) != 0) session.Rollback();
                    if (!session.Database.Equals(loginDb, StringComparison.OrdinalIgnoreCase)) session.Use(loginDb);
                }
                var w = new TdsWriter();
                switch (type)
                {
                    case 0x12: PreLogin(w); break;
                    case 0x10: if (!Login(w, data)) { Send(w); return; } break;
                    case 0x01: Batch(w, data); break;
                    case 0x03: Rpc(w, data); break;
                    case 0x0E: Transaction(w, data); break;
                    case 0x06: w.Done(0xFD, 0x20, 0, 0); break;
                    default: return;
                }
                Send(w);
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { session?.Dispose(); net.Dispose(); }
    }

    (byte, byte, byte[]) ReadMessage()
    {
        var ms = new MemoryStream();
        byte type = 0, status = 0, first = 0;
        var head = new byte[8];
        bool any = false;
        while (true)
        {
            if (!ReadExact(head, 8)) return (0, 0, null);
            type = head[0];
            if (!any) first = head[1];
            any = true;
            status = head[1];
            int len = BinaryPrimitives.ReadUInt16BigEndian(head.AsSpan(2));
            var body = new byte[len - 8];
            if (!ReadExact(body, body.Length)) return (0, 0, null);
            ms.Write(body);
            if ((status & 0x01) != 0) break;
        }
        return (type, first, ms.ToArray());
    }

    bool ReadExact(byte[] buf, int n)
    {
        int o = 0;
        while (o < n)
        {
            int r = net.Read(buf, o, n - o);
            if (r <= 0) return false;
            o += r;
        }
        return true;
    }

    void Send(TdsWriter w)
    {
        var data = w.ToArray();
        int off = 0, id = 1;
        do
        {
            int chunk = Math.Min(PacketSize - 8, data.Length - off);
            var p = new byte[chunk + 8];
            p[0] = 0x04;
            p[1] = (byte)(off + chunk >= data.Length ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(p.AsSpan(2), (ushort)(chunk + 8));
            // The SPID field (bytes 4 and 5) and the window byte stay zero in this stub, whereas
            // SQL Server puts the session id into the SPID field of each packet it sends.
            p[6] = (byte)id++;
            Array.Copy(data, off, p, 8, chunk);
            net.Write(p);
            off += chunk;
        } while (off < data.Length);
        net.Flush();
    }

    void PreLogin(TdsWriter w)
    {
        // VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator
        byte[][] values = { new byte[] { 16, 0, 0x0F, 0xA0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
        int off = values.Length * 5 + 1;
        for (int i = 0; i < values.Length; i++)
        {
            w.Byte((byte)i);
            w.Raw(new[] { (byte)(off >> 8), (byte)off, (byte)(values[i].Length >> 8), (byte)values[i].Length });
            off += values[i].Length;
        }
        w.Byte(0xFF);
        foreach (var v in values) w.Raw(v);
    }

    bool Login(TdsWriter w, byte[] d)
    {
        string Str(int at)
        {
            int o = BitConverter.ToUInt16(d, at), l = BitConverter.ToUInt16(d, at + 2);
            return Encoding.Unicode.GetString(d, o, l * 2);
        }
        int po = BitConverter.ToUInt16(d, 44), pl = BitConverter.ToUInt16(d, 46);
        var pw = new byte[pl * 2];
        for (int i = 0; i < pw.Length; i++)
        {
            int b = d[po + i] ^ 0xA5;
            pw[i] = (byte)(((b & 0x0F) << 4) | (b >> 4));
        }
        var login = Str(40);
        var db = Str(68);
        if (login != user || Encoding.Unicode.GetString(pw) != password)
        {
            w.Error(18456, 14, 1, $"Login failed for user '{login}'.");
            w.Done(0xFD, 0x02, 0, 0);
            return false;
        }
        var canon = cat.Resolve(db);
        try
        {
            if (canon == null) throw new SqlError(4060, $"unknown database {db}");
            session = new Session(cat, canon);
        }
        catch (Exception e)
        {
            Console.Error.WriteLine(e.Message);
            w.Error(4060, 11, 1, $"Cannot open database \"{db}\" requested by the login. The login failed.");
            w.Done(0xFD, 0x02, 0, 0);
            return false;
        }
        loginDb = canon;
        w.EnvChange(1, canon, "master");
        w.EnvChangeBytes(7, Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        // LOGINACK: interface 1, TDS 7.4, program name, version 16.0.4000
        var name = "Microsoft SQL Server";
        w.Byte(0xAD);
        w.UShort((ushort)(1 + 4 + 1 + name.Length * 2 + 4));
        w.Byte(1);
        w.Raw(new byte[] { 0x74, 0x00, 0x00, 0x04 });
        w.BVarChar(name);
        w.Raw(new byte[] { 16, 0, 0x0F, 0xA0 });
        // The packet size the client asks for in LOGIN7 is ignored here and 4096 is always
        // announced, whereas SQL Server negotiates from the client's requested size.
        w.EnvChange(4, PacketSize.ToString(), PacketSize.ToString());
        w.Done(0xFD, 0, 0, 0);
        return true;
    }

    static int SkipHeaders(byte[] d) => d.Length >= 4 ? (int)BitConverter.ToUInt32(d, 0) : 0;

    void Batch(TdsWriter w, byte[] d)
    {
        int o = SkipHeaders(d);
        Run(w, Encoding.Unicode.GetString(d, o, d.Length - o), null, false);
    }

    /// Runs a batch and writes its results. Returns false when a statement failed.
    bool Run(TdsWriter w, string sql, Dictionary<string, object> p, bool inProc)
    {
        byte doneTok = inProc ? (byte)0xFF : (byte)0xFD;
        var db = session.Database;
        bool tx = session.InTransaction;
        Result last = null;
        try
        {
            // Here the first failing statement ends the whole batch, whereas SQL Server goes on to
            // the next statement after many statement-level errors.
            foreach (var r in session.Execute(sql, p))
            {
                if (last != null) WriteDone(w, doneTok, last, true);
                if (db != session.Database) { w.EnvChange(1, session.Database, db); db = session.Database; }
                if (r.Columns != null) w.Results(r, Collation);
                last = r;
            }
            if (db != session.Database) w.EnvChange(1, session.Database, db);
            TxChange(w, tx);
            if (last != null) WriteDone(w, doneTok, last, inProc);
            else if (!inProc) w.Done(0xFD, 0, 0, 0);
            return true;
        }
        catch (Exception e)
        {
            if (last != null) WriteDone(w, doneTok, last, true);
            var err = e as SqlError ?? new SqlError(50000, e.InnerException?.Message ?? e.Message);
            w.Error(err.Number, err.Class, 1, err.Message);
            TxChange(w, tx);
            w.Done(doneTok, (ushort)(0x02 | (inProc ? 0x01 : 0)), 0, 0);
            return false;
        }
    }

    void TxChange(TdsWriter w, bool before)
    {
        if (before == session.InTransaction) return;
        if (session.InTransaction) w.EnvChangeBytes(8, BitConverter.GetBytes(++txId), Array.Empty<byte>());
        else w.EnvChangeBytes(9, Array.Empty<byte>(), BitConverter.GetBytes(txId));
    }

    static void WriteDone(TdsWriter w, byte tok, Result r, bool more)
    {
        ushort status = (ushort)((more ? 1 : 0) | (r.Affected >= 0 ? 0x10 : 0));
        w.Done(tok, status, r.Cmd, r.Affected >= 0 ? r.Affected : 0);
    }

    void Rpc(TdsWriter w, byte[] d)
    {
        var r = new TdsReader(d, SkipHeaders(d));
        int nameLen = r.UShort();
        string proc;
        if (nameLen == 0xFFFF) { int id = r.UShort(); proc = id == 10 ? "sp_executesql" : "proc" + id; }
        else proc = r.Unicode(nameLen);
        r.UShort();
        var values = new List<(string, object)>();
        while (!r.End)
        {
            var name = r.Unicode(r.Byte());
            r.Byte();
            values.Add((name, r.Value()));
        }
        bool ok;
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) && values.Count > 0)
        {
            var p = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            // The first value is taken as the statement and the second, the parameter declaration
            // string, is skipped. Declared types, lengths and OUTPUT markers therefore have no
            // effect in this stub, unlike SQL Server's sp_executesql.
            foreach (var (n, v) in values.Skip(2)) p[n.StartsWith("@") ? n : "@" + n] = v;
            ok = Run(w, values[0].Item2 as string ?? "", p, true);
        }
        else
        {
            // Every procedure other than sp_executesql gets error 2812 here, whereas SQL Server
            // runs any stored procedure that exists.
            w.Error(2812, 16, 62, $"Could not find stored procedure '{proc}'.");
            ok = false;
        }
        w.Byte(0x79); w.Int(ok ? 0 : 1);
        w.Done(0xFE, (ushort)(ok ? 0 : 2), 0, 0);
    }

    void Transaction(TdsWriter w, byte[] d)
    {
        int o = SkipHeaders(d);
        int req = BitConverter.ToUInt16(d, o);
        bool before = session.InTransaction;
        // Only begin (5), commit (7) and rollback (8) do anything; other requests, such as save
        // points, just get a DONE. The isolation level and transaction name in a begin request are
        // never read, unlike SQL Server.
        if (req == 5) session.Begin();
        else if (req == 7) session.Commit();
        else if (req == 8) session.Rollback();
        if (req == 5 && !before) w.EnvChangeBytes(8, BitConverter.GetBytes(++txId), Array.Empty<byte>());
        if ((req == 7 || req == 8) && before) w.EnvChangeBytes(req == 7 ? (byte)9 : (byte)10, Array.Empty<byte>(), BitConverter.GetBytes(txId));
        w.Done(0xFD, 0, 0, 0);
    }
}

class TdsReader
{
    // varchar parameters come in the code page of the server's collation (Turkish_CI_AS: 1254)
    static readonly Encoding Ansi = CodePagesEncodingProvider.Instance.GetEncoding(1254);
    readonly byte[] d;
    int o;
    public TdsReader(byte[] d, int o) { this.d = d; this.o = o; }
    public bool End => o >= d.Length;
    public byte Byte() => d[o++];
    public int UShort() { var v = BitConverter.ToUInt16(d, o); o += 2; return v; }
    int Int() { var v = BitConverter.ToInt32(d, o); o += 4; return v; }
    byte[] Bytes(int n) { var b = d.AsSpan(o, n).ToArray(); o += n; return b; }
    public string Unicode(int chars) { var s = Encoding.Unicode.GetString(d, o, chars * 2); o += chars * 2; return s; }

    byte[] Plp()
    {
        ulong total = BitConverter.ToUInt64(d, o); o += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true)
        {
            int n = Int();
            if (n == 0) break;
            ms.Write(d, o, n); o += n;
        }
        return ms.ToArray();
    }

    /// Reads one parameter's TYPE_INFO and value; returns a value SQLite can bind.
    public object Value()
    {
        byte t = Byte();
        switch (t)
        {
            case 0x1F: return null;
            case 0x30: return (long)Byte();
            case 0x34: return (long)BitConverter.ToInt16(Bytes(2));
            case 0x38: return (long)Int();
            case 0x7F: return BitConverter.ToInt64(Bytes(8));
            case 0x32: return (long)Byte();
            case 0x3B: return (double)BitConverter.ToSingle(Bytes(4));
            case 0x3E: return BitConverter.ToDouble(Bytes(8));
            case 0x3D: return DateTimeValue(8);
            case 0x3A: return DateTimeValue(4);
            case 0x3C: return Money(8);
            case 0x7A: return Money(4);
        }
        if (t == 0x26 || t == 0x68 || t == 0x6D || t == 0x6F || t == 0x6E || t == 0x24)
        {
            Byte();
            int len = Byte();
            if (len == 0) return null;
            var b = Bytes(len);
            return t switch
            {
                0x26 => len switch { 1 => (long)b[0], 2 => (long)BitConverter.ToInt16(b), 4 => (long)BitConverter.ToInt32(b), _ => BitConverter.ToInt64(b) },
                0x68 => (long)b[0],
                0x6D => len == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b),
                0x6F => DateTimeValue(b),
                0x6E => MoneyValue(b),
                _ => new Guid(b).ToString().ToUpperInvariant(),
            };
        }
        if (t == 0x6A || t == 0x6C)
        {
            Byte(); Byte(); int scale = Byte();
            int len = Byte();
            if (len == 0) return null;
            var b = Bytes(len);
            var lo = BitConverter.ToInt32(b, 1); var mid = len > 5 ? BitConverter.ToInt32(b, 5) : 0; var hi = len > 9 ? BitConverter.ToInt32(b, 9) : 0;
            return (double)new decimal(lo, mid, hi, b[0] == 0, (byte)scale);
        }
        if (t == 0x28 || t == 0x29 || t == 0x2A || t == 0x2B)
        {
            int scale = t == 0x28 ? 0 : Byte();
            int len = Byte();
            if (len == 0) return null;
            var b = Bytes(len);
            long ticks = 0;
            int dateAt = 0;
            if (t != 0x28)
            {
                int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                long units = 0;
                for (int i = tl - 1; i >= 0; i--) units = units * 256 + b[i];
                ticks = units * (long)Math.Pow(10, 7 - scale);
                dateAt = tl;
            }
            if (t == 0x29) return new TimeSpan(ticks).ToString();
            int days = b[dateAt] | b[dateAt + 1] << 8 | b[dateAt + 2] << 16;
            return new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks).ToString(Functions.DateFormat, CultureInfo.InvariantCulture);
        }
        if (t == 0xE7 || t == 0xA7 || t == 0xEF || t == 0xAF || t == 0xA5 || t == 0xAD)
        {
            int max = UShort();
            bool text = t != 0xA5 && t != 0xAD;
            bool uni = t == 0xE7 || t == 0xEF;
            if (text) Bytes(5);
            byte[] b;
            if (max == 0xFFFF) b = Plp();
            else { int len = UShort(); b = len == 0xFFFF ? null : Bytes(len); }
            if (b == null) return null;
            if (!text) return b;
            return uni ? Encoding.Unicode.GetString(b) : Ansi.GetString(b);
        }
        if (t == 0x63 || t == 0x23 || t == 0x22)
        {
            Int();
            if (t != 0x22) Bytes(5);
            int len = Int();
            if (len == -1) return null;
            var b = Bytes(len);
            return t == 0x63 ? Encoding.Unicode.GetString(b) : t == 0x23 ? Ansi.GetString(b) : b;
        }
        throw new SqlError(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter type 0x{t:X2} is not supported.");
    }

    object DateTimeValue(int len) => DateTimeValue(Bytes(len));

    static object DateTimeValue(byte[] b)
    {
        DateTime d = b.Length == 8
            ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
            : new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2));
        return d.ToString(Functions.DateFormat, CultureInfo.InvariantCulture);
    }

    object Money(int len) => MoneyValue(Bytes(len));

    static object MoneyValue(byte[] b) => b.Length == 4
        ? BitConverter.ToInt32(b) / 10000.0
        : (((long)BitConverter.ToInt32(b, 0) << 32) | BitConverter.ToUInt32(b, 4)) / 10000.0;
}

class TdsWriter
{
    readonly MemoryStream ms = new();
    public byte[] ToArray() => ms.ToArray();
    public void Byte(byte b) => ms.WriteByte(b);
    public void Raw(byte[] b) => ms.Write(b);
    public void UShort(ushort v) => ms.Write(BitConverter.GetBytes(v));
    public void Int(int v) => ms.Write(BitConverter.GetBytes(v));
    public void Long(long v) => ms.Write(BitConverter.GetBytes(v));
    public void BVarChar(string s) { Byte((byte)s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { UShort((ushort)s.Length); Raw(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, string newValue, string oldValue)
    {
        Byte(0xE3);
        UShort((ushort)(3 + 2 * (newValue.Length + oldValue.Length)));
        Byte(type); BVarChar(newValue); BVarChar(oldValue);
    }

    public void EnvChangeBytes(byte type, byte[] newValue, byte[] oldValue)
    {
        Byte(0xE3);
        UShort((ushort)(3 + newValue.Length + oldValue.Length));
        Byte(type); Byte((byte)newValue.Length); Raw(newValue); Byte((byte)oldValue.Length); Raw(oldValue);
    }

    public void Done(byte token, ushort status, ushort cmd, long count)
    {
        Byte(token); UShort(status); UShort(cmd); Long(count);
    }

    public void Error(int number, byte cls, byte state, string message)
    {
        const string server = "SQLSTANDIN";
        Byte(0xAA);
        UShort((ushort)(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4));
        Int(number); Byte(state); Byte(cls);
        UsVarChar(message); BVarChar(server); BVarChar(""); Int(1);
    }

    public void Results(Result r, byte[] collation)
    {
        Byte(0x81);
        UShort((ushort)r.Columns.Count);
        foreach (var c in r.Columns)
        {
            Int(0);
            UShort(0x0009);
            switch (c.Type)
            {
                case "int": Byte(0x26); Byte(4); break;
                case "bigint": Byte(0x26); Byte(8); break;
                case "smallint": Byte(0x26); Byte(2); break;
                case "tinyint": Byte(0x26); Byte(1); break;
                case "bit": Byte(0x68); Byte(1); break;
                case "float": Byte(0x6D); Byte(8); break;
                case "real": Byte(0x6D); Byte(4); break;
                // Decimal columns always declare the 17-byte maximum length, whereas SQL Server
                // picks 5, 9, 13 or 17 bytes from the precision.
                case "decimal": Byte(0x6A); Byte(17); Byte((byte)c.Precision); Byte((byte)c.Scale); break;
                case "datetime": Byte(0x6F); Byte(8); break;
                case "date": Byte(0x28); break;
                case "uniqueidentifier": Byte(0x24); Byte(16); break;
                case "varbinary": Byte(0xA5); UShort(c.Length == -1 ? (ushort)0xFFFF : (ushort)Math.Clamp(c.Length, 1, 8000)); break;
                // Any column type not listed above is described as nvarchar with this collation,
                // whereas SQL Server reports each column's real type.
                default: Byte(0xE7); UShort(c.Length == -1 ? (ushort)0xFFFF : (ushort)(Math.Clamp(c.Length, 1, 4000) * 2)); Raw(collation); break;
            }
            BVarChar(c.Name ?? "");
        }
        foreach (var row in r.Rows)
        {
            Byte(0xD1);
            for (int i = 0; i < r.Columns.Count; i++) Value(r.Columns[i], row[i]);
        }
    }

    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

    void Value(Column c, object v)
    {
        if (v is DBNull) v = null;
        switch (c.Type)
        {
            case "int": case "bigint": case "smallint": case "tinyint": case "bit":
                {
                    long? n = v switch
                    {
                        null => null,
                        long l => l,
                        double d => (long)d,
                        string s when long.TryParse(s.Trim(), NumberStyles.Any, Inv, out var x) => x,
                        string s when double.TryParse(s.Trim(), NumberStyles.Any, Inv, out var x) => (long)x,
                        _ => null
                    };
                    int size = c.Type switch { "bigint" => 8, "smallint" => 2, "tinyint" => 1, "bit" => 1, _ => 4 };
                    if (n == null) { Byte(0); return; }
                    Byte((byte)size);
                    var b = BitConverter.GetBytes(c.Type == "bit" ? (n != 0 ? 1L : 0L) : n.Value);
                    ms.Write(b, 0, size);
                    return;
                }
            case "float": case "real":
                {
                    double? d = v switch { null => null, long l => l, double x => x, string s when double.TryParse(s, NumberStyles.Any, Inv, out var y) => y, _ => null };
                    if (d == null) { Byte(0); return; }
                    if (c.Type == "real") { Byte(4); Raw(BitConverter.GetBytes((float)d.Value)); }
                    else { Byte(8); Raw(BitConverter.GetBytes(d.Value)); }
                    return;
                }
            case "decimal":
                {
                    decimal? m = v switch
                    {
                        null => null, long l => l, double x => (decimal)x,
                        string s when decimal.TryParse(s, NumberStyles.Any, Inv, out var y) => y, _ => null
                    };
                    if (m == null) { Byte(0); return; }
                    var scaled = decimal.Round(Math.Abs(m.Value), c.Scale) * (decimal)Math.Pow(10, c.Scale);
                    var bits = decimal.GetBits(decimal.Truncate(scaled));
                    Byte(17); Byte((byte)(m.Value < 0 ? 0 : 1));
                    Int(bits[0]); Int(bits[1]); Int(bits[2]); Int(0);
                    return;
                }
            case "datetime": case "date":
                {
                    var d = Functions.ToDate(v);
                    if (d == null) { Byte(0); return; }
                    if (c.Type == "date")
                    {
                        int days = (d.Value.Date - new DateTime(1, 1, 1)).Days;
                        Byte(3); Byte((byte)days); Byte((byte)(days >> 8)); Byte((byte)(days >> 16));
                        return;
                    }
                    var span = d.Value - new DateTime(1900, 1, 1);
                    Byte(8); Int((int)Math.Floor(span.TotalDays));
                    Int((int)Math.Round((span - TimeSpan.FromDays(Math.Floor(span.TotalDays))).TotalMilliseconds * 0.3));
                    return;
                }
            case "uniqueidentifier":
                {
                    if (v is string s && Guid.TryParse(s, out var g)) { Byte(16); Raw(g.ToByteArray()); }
                    else if (v is byte[] b && b.Length == 16) { Byte(16); Raw(b); }
                    else Byte(0);
                    return;
                }
            case "varbinary":
                {
                    byte[] b = v switch { null => null, byte[] x => x, string s => Encoding.UTF8.GetBytes(s), _ => Encoding.UTF8.GetBytes(Convert.ToString(v, Inv)) };
                    Var(c.Length == -1, b);
                    return;
                }
            default:
                {
                    string s = v switch { null => null, string x => x, double d => d.ToString("R", Inv), byte[] x => Encoding.UTF8.GetString(x), _ => Convert.ToString(v, Inv) };
                    Var(c.Length == -1, s == null ? null : Encoding.Unicode.GetBytes(s));
                    return;
                }
        }
    }

    void Var(bool plp, byte[] b)
    {
        if (!plp)
        {
            if (b == null) { UShort(0xFFFF); return; }
            UShort((ushort)b.Length); Raw(b);
            return;
        }
        if (b == null) { Long(-1); return; }
        Long(b.Length);
        if (b.Length > 0) { Int(b.Length); Raw(b); }
        Int(0);
    }
}
