// Stand-in for SQL Server. Listens on 127.0.0.1 (port: first argument, 14330 by default) and speaks the part
// of TDS 7.x that System.Data.SqlClient uses: PRELOGIN (no encryption), LOGIN7, SQL batches, RPC calls
// (procedures and sp_executesql), transaction requests, output parameters and errors. Every request runs on
// PostgreSQL (one connection per client connection; PGHOST/PGPORT/PGDATABASE/PGUSER/PGPASSWORD or the second
// argument as an Npgsql connection string): a procedure call runs the PostgreSQL function of the same name
// with named arguments, T-SQL text runs after the rules in Rewriter.cs. It knows no procedure or table.
using System.Buffers.Binary;
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;
using NpgsqlTypes;

static class Program
{
    static void Main(string[] args)
    {
        string Env(string k, string d) => Environment.GetEnvironmentVariable(k) ?? d;
        var port = args.Length > 0 ? int.Parse(args[0]) : 14330;
        var pg = args.Length > 1 ? args[1] : $"Host={Env("PGHOST", "127.0.0.1")};Port={Env("PGPORT", "5432")};Database={Env("PGDATABASE", "his")};Username={Env("PGUSER", "his")};Password={Env("PGPASSWORD", "his")}";
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new Session(client, pg).Run()) { IsBackground = true }.Start();
        }
    }
}

record P(string Name, bool Out, object Value, Type Type)
{
    public string Key => Name.TrimStart('@').TrimEnd().ToLowerInvariant();
}

record ResultSet(string[] Names, Type[] Types, string[] PgTypes, List<object[]> Rows);

class Session(TcpClient tcp, string pgcs)
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly Encoding Ansi = CodePagesEncodingProvider.Instance.GetEncoding(1252);
    internal static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // Latin1_General, CP1252, CI_AS
    const byte Done = 0xFD, DoneProc = 0xFE, DoneInProc = 0xFF;

    readonly NetworkStream net = tcp.GetStream();
    readonly MemoryStream outBuf = new();
    BinaryWriter w;
    NpgsqlConnection db;
    int packetSize = 4096;
    bool inTx;
    long txId;
    string current = "";

    public void Run()
    {
        w = new BinaryWriter(outBuf);
        try
        {
            using (tcp)
                while (Read() is var (type, status, msg)) { Handle(type, status, msg); Flush(); }
        }
        catch (Exception e) when (e is IOException or EndOfStreamException or SocketException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { db?.Dispose(); }
    }

    (byte, byte, byte[])? Read()
    {
        var h = new byte[8];
        if (net.ReadAtLeast(h, 8, false) < 8) return null;
        byte type = h[0], status = h[1];
        var msg = new MemoryStream();
        while (true)
        {
            var body = new byte[BinaryPrimitives.ReadUInt16BigEndian(h.AsSpan(2)) - 8];
            net.ReadExactly(body);
            msg.Write(body);
            if ((h[1] & 1) != 0) return (type, status, msg.ToArray());
            net.ReadExactly(h);
        }
    }

    void Flush()
    {
        var data = outBuf.ToArray();
        outBuf.SetLength(0);
        for (int off = 0, id = 1; ; off += packetSize - 8, id++)
        {
            int n = Math.Min(packetSize - 8, data.Length - off);
            var p = new byte[n + 8];
            p[0] = 4;
            p[1] = (byte)(off + n >= data.Length ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(p.AsSpan(2), (ushort)(n + 8));
            p[6] = (byte)id;
            Buffer.BlockCopy(data, off, p, 8, n);
            net.Write(p);
            if (off + n >= data.Length) return;
        }
    }

    void Handle(byte type, byte status, byte[] msg)
    {
        var r = new BinaryReader(new MemoryStream(msg));
        if (type == 0x12) { PreLogin(); return; }
        if (type == 0x10) { Login(msg); return; }
        if (type == 6) { DoneToken(Done, 0x20, 0, 0); return; } // attention: everything was answered already
        try
        {
            // SQL Server's reset of a pooled connection also clears session state such as SET
            // options and temporary tables; this stub only rolls back an open transaction.
            if ((status & 0x08) != 0 && inTx) { inTx = false; Exec("ROLLBACK"); } // pooled connection reset
            r.ReadBytes(r.ReadInt32() - 4); // ALL_HEADERS
            if (type == 0x0E) Transaction(r);
            else if (!inTx) Request(type, r);
            else
            {   // a failed statement must leave the open transaction usable, as on SQL Server
                Exec("SAVEPOINT tds_stmt");
                try { Request(type, r); }
                catch { Exec("ROLLBACK TO SAVEPOINT tds_stmt"); throw; }
                finally { Exec("RELEASE SAVEPOINT tds_stmt"); }
            }
        }
        catch (Exception e)
        {
            var text = e is PostgresException pe ? pe.MessageText + (pe.Detail is { } d ? " (" + d + ")" : "") : e.Message;
            Console.Error.WriteLine($"error: {text}\n  in: {current}");
            Error(text);
            DoneToken(type == 3 ? DoneProc : Done, 2, 0, 0);
        }
    }

    void Exec(string sql)
    {
        using var cmd = new NpgsqlCommand(sql, db);
        cmd.ExecuteNonQuery();
    }

    void PreLogin() => w.Write(new byte[] {
        0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF, // VERSION, ENCRYPTION, INSTOPT, MARS
        13, 0, 0x0F, 0xA1, 0, 0, 2 /* ENCRYPT_NOT_SUP */, 0, 0 });

    /// <summary>
    /// The login's user name and password are never read, so no login is refused for bad
    /// credentials as SQL Server would refuse it; every session uses the one configured PostgreSQL
    /// account.
    /// </summary>
    void Login(byte[] m)
    {
        packetSize = Math.Max(512, BitConverter.ToInt32(m, 8));
        string S(int at) => Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2);
        try { db = new NpgsqlConnection(pgcs); db.Open(); }
        catch (Exception e) { Error("Login failed: " + e.Message, 14); DoneToken(Done, 2, 0, 0); return; }
        var dbName = S(68);
        EnvChange(1, Bv(dbName == "" ? "his" : dbName), Bv("master"));
        EnvChange(7, [5, .. Collation], [0]);
        const string prog = "PostgreSQL stand-in";
        w.Write((byte)0xAD);
        w.Write((ushort)(10 + 2 * prog.Length));
        w.Write((byte)1);
        w.Write(new[] { m[7], m[6], m[5], m[4] }); // the TDS version the client asked for
        w.Write(Bv(prog));
        w.Write(new byte[] { 13, 0, 0x0F, 0xA1 });
        EnvChange(4, Bv(packetSize.ToString(Inv)), Bv("4096"));
        DoneToken(Done, 0, 0, 0);
    }

    static byte[] Bv(string s) => [(byte)s.Length, .. Encoding.Unicode.GetBytes(s)];

    void EnvChange(byte type, byte[] newValue, byte[] oldValue)
    {
        w.Write((byte)0xE3);
        w.Write((ushort)(1 + newValue.Length + oldValue.Length));
        w.Write(type);
        w.Write(newValue);
        w.Write(oldValue);
    }

    void DoneToken(byte token, int status, int curCmd, long count)
    {
        w.Write(token);
        w.Write((ushort)status);
        w.Write((ushort)curCmd);
        w.Write(count);
    }

    void Error(string text, byte cls = 16)
    {
        if (text.Length > 4000) text = text[..4000];
        w.Write((byte)0xAA);
        w.Write((ushort)(14 + 2 * text.Length + 2 * "pg".Length));
        w.Write(50000);
        w.Write((byte)1);
        w.Write(cls);
        w.Write((ushort)text.Length);
        w.Write(Encoding.Unicode.GetBytes(text));
        w.Write(Bv("pg"));
        w.Write((byte)0);
        w.Write(1);
    }

    // Transaction manager request: begin (5), commit (7), rollback (8)
    void Transaction(BinaryReader r)
    {
        // Only begin, commit and rollback requests are handled. The isolation level and name sent
        // with a begin are not read, and a save-point request, which SQL Server accepts, throws
        // NotSupportedException.
        int req = r.ReadUInt16();
        current = "transaction request " + req;
        byte[] id = BitConverter.GetBytes(txId);
        if (req == 5)
        {
            Exec("BEGIN");
            inTx = true;
            EnvChange(8, [8, .. BitConverter.GetBytes(++txId)], [0]);
        }
        else if (req is 7 or 8)
        {
            inTx = false;
            Exec(req == 7 ? "COMMIT" : "ROLLBACK");
            EnvChange((byte)(req + 2), [0], [8, .. id]);
        }
        else throw new NotSupportedException(current + " is not supported");
        DoneToken(Done, 0, 0, 0);
    }

    void Request(byte type, BinaryReader r)
    {
        if (type == 1) { Text(Encoding.Unicode.GetString(r.ReadBytes((int)(r.BaseStream.Length - r.BaseStream.Position))), [], false, false); return; }
        if (type != 3) throw new NotSupportedException($"TDS packet type {type} is not supported");
        var s = r.BaseStream;
        int Peek() { int b = s.ReadByte(); if (b >= 0) s.Position--; return b; }
        for (bool more = true; more;)
        {
            int n = r.ReadUInt16();
            // Of the well-known procedure ids, only sp_executesql's is taken. SQL Server also
            // accepts the others, such as those of the prepare and execute procedures, which fail
            // here.
            string name = n != 0xFFFF ? Str(r, n) : r.ReadUInt16() == 10 ? "sp_executesql" : throw new NotSupportedException("procedure id");
            r.ReadUInt16(); // option flags
            var ps = new List<P>();
            while (Peek() is >= 0 and not 0x80 and not 0xFE and not 0xFF)
            {
                string pn = Str(r, r.ReadByte());
                bool output = (r.ReadByte() & 1) != 0;
                var (v, declared) = ReadValue(r);
                ps.Add(new P(pn, output, v, declared));
            }
            more = Peek() >= 0;
            if (more) r.ReadByte();
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) Text((string)ps[0].Value, ps.Skip(2), true, more);
            else Proc(name, ps, more);
        }
    }

    static string Str(BinaryReader r, int chars) => Encoding.Unicode.GetString(r.ReadBytes(chars * 2));

    // One parameter value and the .NET type of its declared TDS type (an output value goes back in that type)
    static (object, Type) ReadValue(BinaryReader r)
    {
        byte t = r.ReadByte();
        switch (t)
        {
            case 0x26 or 0x68 or 0x6D or 0x6E or 0x6F: // INTN BITN FLTN MONEYN DATETIMN
            {
                int max = r.ReadByte(), n = r.ReadByte();
                var type = t switch
                {
                    0x26 => max switch { 1 => typeof(byte), 2 => typeof(short), 4 => typeof(int), _ => typeof(long) },
                    0x68 => typeof(bool), 0x6D => max == 4 ? typeof(float) : typeof(double), 0x6E => typeof(decimal),
                    _ => typeof(DateTime),
                };
                if (n == 0) return (DBNull.Value, type);
                return (t switch
                {
                    0x26 => n switch { 1 => (object)r.ReadByte(), 2 => r.ReadInt16(), 4 => r.ReadInt32(), _ => r.ReadInt64() },
                    0x68 => r.ReadByte() != 0,
                    0x6D => n == 4 ? r.ReadSingle() : r.ReadDouble(),
                    0x6E => n == 4 ? r.ReadInt32() / 10000m : (((long)r.ReadInt32() << 32) | r.ReadUInt32()) / 10000m,
                    _ => n == 4 ? new DateTime(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                                : new DateTime(1900, 1, 1).AddDays(r.ReadInt32()).AddTicks(r.ReadUInt32() * 100000L / 3),
                }, type);
            }
            case 0x6A or 0x6C: // DECIMALN NUMERICN
            {
                r.ReadBytes(2);
                int scale = r.ReadByte(), n = r.ReadByte();
                if (n == 0) return (DBNull.Value, typeof(decimal));
                bool positive = r.ReadByte() == 1;
                var bits = decimal.GetBits((decimal)new BigInteger(r.ReadBytes(n - 1), isUnsigned: true));
                return (new decimal(bits[0], bits[1], bits[2], !positive, (byte)scale), typeof(decimal));
            }
            case 0xA7 or 0xAF or 0xE7 or 0xEF: // (N)VARCHAR (N)CHAR, (max) as PLP
            {
                int max = r.ReadUInt16();
                r.ReadBytes(5);
                byte[] b = null;
                if (max != 0xFFFF) { int len = r.ReadUInt16(); if (len != 0xFFFF) b = r.ReadBytes(len); }
                else if (r.ReadUInt64() != ulong.MaxValue)
                {
                    var ms = new MemoryStream();
                    for (int len; (len = r.ReadInt32()) != 0;) ms.Write(r.ReadBytes(len));
                    b = ms.ToArray();
                }
                return (b == null ? DBNull.Value : (t is 0xE7 or 0xEF ? Encoding.Unicode : Ansi).GetString(b), typeof(string));
            }
            case 0x23 or 0x63: // TEXT NTEXT
            {
                r.ReadInt32();
                r.ReadBytes(5);
                int len = r.ReadInt32();
                var b = len == -1 ? null : r.ReadBytes(len);
                return (b == null ? DBNull.Value : (t == 0x63 ? Encoding.Unicode : Ansi).GetString(b), typeof(string));
            }
            // A parameter of any other type, such as date, datetime2, time, uniqueidentifier or
            // varbinary, fails the whole request here, while SQL Server accepts it.
            default: throw new NotSupportedException($"parameter type 0x{t:X2} is not supported");
        }
    }

    // A value as PostgreSQL reads it from text, for an argument of unknown type
    static object Lit(object v) => v switch
    {
        DBNull => v,
        bool b => b ? "1" : "0",
        DateTime d => d.ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF", Inv),
        IFormattable f => f.ToString(null, Inv),
        _ => v.ToString(),
    };

    // A procedure call: SELECT * FROM name(arg => $1, ...). Output parameters sent without a value are not
    // arguments; they take the value of the like-named column of the first row, in their declared type.
    void Proc(string name, List<P> ps, bool more)
    {
        var fn = Regex.Replace(name.Replace("[", "").Replace("]", ""), @"^dbo\.", "", RegexOptions.IgnoreCase).ToLowerInvariant();
        var args = ps.Where(p => !(p.Out && p.Value is DBNull)).ToList();
        // a PostgreSQL function takes at most 100 arguments: a longer call hands them over as one jsonb "params"
        var many = args.Count > 100;
        current = many ? $"SELECT * FROM {fn}(params => $1::jsonb)" : $"SELECT * FROM {fn}({string.Join(", ", args.Select((p, i) => $"\"{p.Key}\" => ${i + 1}"))})";
        using var cmd = new NpgsqlCommand(current, db);
        if (many) cmd.Parameters.Add(new NpgsqlParameter { Value = new System.Text.Json.Nodes.JsonObject(args.Select(p => KeyValuePair.Create(p.Key, (System.Text.Json.Nodes.JsonNode?)(Lit(p.Value) as string)))).ToJsonString(), NpgsqlDbType = NpgsqlDbType.Unknown });
        else foreach (var p in args) cmd.Parameters.Add(new NpgsqlParameter { Value = Lit(p.Value), NpgsqlDbType = NpgsqlDbType.Unknown });
        ResultSet set;
        // Only the function's first result set is used, while a SQL Server procedure can return
        // several. When the output parameters match at least as many columns as the set has, the
        // set itself is not sent.
        using (var rd = cmd.ExecuteReader()) set = ReadSets(rd).FirstOrDefault();
        bool isVoid = set == null || set.PgTypes[0] == "void";
        var outs = ps.Select((p, i) => (p, i, col: isVoid || !p.Out ? -1 : Array.FindIndex(set.Names, n => n.Equals(p.Key, StringComparison.OrdinalIgnoreCase))))
                     .Where(o => o.col >= 0).ToList();
        if (!isVoid && outs.Count < set.Names.Length) WriteSet(set, DoneInProc);
        w.Write((byte)0x79); // RETURNSTATUS
        // The return status is always 0, unlike SQL Server, which sends the procedure's RETURN
        // value, so a ReturnValue parameter reads 0.
        w.Write(0);
        foreach (var (p, i, col) in outs)
        {
            var v = set.Rows.Count > 0 ? set.Rows[0][col] : DBNull.Value;
            if (v is IConvertible && p.Type != typeof(string)) v = Convert.ChangeType(v, p.Type, Inv);
            var c = new Col(p.Type, set.PgTypes[col], [v]);
            w.Write((byte)0xAC); // RETURNVALUE
            w.Write((ushort)i);
            w.Write(Bv(p.Name));
            w.Write((byte)1);
            w.Write(0);
            w.Write((ushort)1);
            c.WriteType(w);
            c.WriteValue(w, v);
        }
        DoneToken(DoneProc, (isVoid ? 0 : 0x10) | (more ? 1 : 0), 0xE0, isVoid ? 0 : set.Rows.Count);
    }

    // T-SQL text (a batch, or sp_executesql's statement with its parameters)
    void Text(string sql, IEnumerable<P> ps, bool rpc, bool more)
    {
        current = Rewriter.Apply(sql);
        using var cmd = new NpgsqlCommand(current, db);
        foreach (var p in ps)
            cmd.Parameters.Add(p.Value is string or DBNull
                ? new NpgsqlParameter(p.Key, NpgsqlDbType.Unknown) { Value = p.Value }
                : new NpgsqlParameter(p.Key, p.Value));
        long changed;
        using (var rd = cmd.ExecuteReader())
        {
            foreach (var set in ReadSets(rd)) WriteSet(set, rpc ? DoneInProc : Done);
            changed = rd.RecordsAffected; // rows inserted, updated or deleted; -1 when only queries ran
        }
        DoneToken(rpc ? DoneProc : Done, (changed >= 0 ? 0x10 : 0) | (more ? 1 : 0), changed >= 0 ? 0xC3 : 0, Math.Max(changed, 0));
    }

    static List<ResultSet> ReadSets(NpgsqlDataReader rd)
    {
        var sets = new List<ResultSet>();
        do
        {
            if (rd.FieldCount == 0) continue;
            var n = rd.FieldCount;
            var set = new ResultSet(new string[n], new Type[n], new string[n], new List<object[]>());
            for (int i = 0; i < n; i++)
            {
                set.Names[i] = rd.GetName(i);
                set.PgTypes[i] = rd.GetDataTypeName(i);
                var t = rd.GetFieldType(i);
                set.Types[i] = t == typeof(DateOnly) ? typeof(DateTime) : t == typeof(TimeOnly) ? typeof(TimeSpan) : t;
            }
            while (rd.Read())
            {
                var row = new object[n];
                for (int i = 0; i < n; i++)
                    row[i] = set.PgTypes[i] == "void" || rd.IsDBNull(i) ? DBNull.Value : rd.GetValue(i) switch
                    {
                        DateTime { Kind: DateTimeKind.Utc } d => d.ToLocalTime(),
                        DateOnly d => d.ToDateTime(TimeOnly.MinValue),
                        TimeOnly t => t.ToTimeSpan(),
                        var v => v,
                    };
                set.Rows.Add(row);
            }
            sets.Add(set);
        } while (rd.NextResult());
        return sets;
    }

    void WriteSet(ResultSet set, byte done)
    {
        var cols = set.Names.Select((_, i) => new Col(set.Types[i], set.PgTypes[i], set.Rows.Select(row => row[i]))).ToArray();
        w.Write((byte)0x81); // COLMETADATA
        w.Write((ushort)cols.Length);
        for (int i = 0; i < cols.Length; i++)
        {
            w.Write(0);
            // Every column is announced as nullable whatever its real nullability, which SQL
            // Server reports from the column's definition.
            w.Write((ushort)1); // nullable
            cols[i].WriteType(w);
            var name = set.Names[i].Length > 128 ? set.Names[i][..128] : set.Names[i];
            w.Write(Bv(name));
        }
        foreach (var row in set.Rows)
        {
            w.Write((byte)0xD1); // ROW
            for (int i = 0; i < cols.Length; i++) cols[i].WriteValue(w, row[i]);
        }
        DoneToken(done, 0x11, 0xC1, set.Rows.Count); // MORE | COUNT, SELECT
    }
}

// How one PostgreSQL column goes to the client: its TDS type, chosen from the type and the values.
class Col
{
    readonly byte t;
    readonly int len, scale, precision;

    public Col(Type type, string pgType, IEnumerable<object> values)
    {
        var vs = values.Where(v => v is not DBNull);
        (t, len) = type == typeof(byte) ? ((byte)0x26, 1) : type == typeof(short) ? ((byte)0x26, 2) : type == typeof(int) ? ((byte)0x26, 4) : type == typeof(long) ? ((byte)0x26, 8)
            : type == typeof(float) ? ((byte)0x6D, 4) : type == typeof(double) ? ((byte)0x6D, 8) : type == typeof(bool) ? ((byte)0x68, 1)
            : type == typeof(decimal) ? ((byte)0x6A, 17) : type == typeof(DateTime) ? (pgType == "date" ? (byte)0x28 : (byte)0x2A, 0)
            : type == typeof(byte[]) ? ((byte)0xA5, vs.All(v => ((byte[])v).Length <= 8000) ? 8000 : 0xFFFF)
            : ((byte)0xE7, vs.All(v => Str(v).Length <= 4000) ? 8000 : 0xFFFF);
        // The scale is the largest one among the column's values rather than a declared one as SQL
        // Server reports, so the same column's type can differ between result sets.
        if (t == 0x6A) scale = vs.Select(v => (decimal.GetBits((decimal)v)[3] >> 16) & 0xFF).DefaultIfEmpty(0).Max();
        // the smallest precision that holds the column's values, so a value read back fits a parameter of the same type
        if (t == 0x6A) precision = Math.Min(38, scale + Math.Max(1, vs.Select(v => decimal.Truncate(Math.Abs((decimal)v)).ToString(CultureInfo.InvariantCulture).TrimStart('0').Length).DefaultIfEmpty(1).Max()));
    }

    static string Str(object v) => v as string ?? Convert.ToString(v, CultureInfo.InvariantCulture);

    public void WriteType(BinaryWriter w)
    {
        w.Write(t);
        if (t is 0xE7 or 0xA5) w.Write((ushort)len);
        if (t == 0xE7) w.Write(Session.Collation);
        if (t is 0x26 or 0x6D or 0x68) w.Write((byte)len);
        if (t == 0x6A) w.Write(new byte[] { 17, (byte)precision, (byte)scale });
        if (t == 0x2A) w.Write((byte)7);
    }

    public void WriteValue(BinaryWriter w, object v)
    {
        if (v is DBNull)
        {
            if (len == 0xFFFF) w.Write(ulong.MaxValue);
            else if (t is 0xE7 or 0xA5) w.Write((ushort)0xFFFF);
            else w.Write((byte)0);
            return;
        }
        switch (t)
        {
            case 0xE7 or 0xA5:
                var b = t == 0xA5 ? (byte[])v : Encoding.Unicode.GetBytes(Str(v));
                if (len != 0xFFFF) w.Write((ushort)b.Length);
                else
                {   // PLP: total length, one chunk, terminator
                    w.Write((ulong)b.Length);
                    if (b.Length > 0) w.Write(b.Length);
                }
                w.Write(b);
                if (len == 0xFFFF) w.Write(0);
                break;
            case 0x26:
                w.Write((byte)len);
                if (len == 1) w.Write((byte)v); else if (len == 2) w.Write((short)v); else if (len == 4) w.Write((int)v); else w.Write((long)v);
                break;
            case 0x6D:
                w.Write((byte)len);
                if (len == 4) w.Write((float)v); else w.Write((double)v);
                break;
            case 0x68:
                w.Write((byte)1);
                w.Write((bool)v);
                break;
            case 0x6A:
                var bits = decimal.GetBits((decimal)v);
                var m = (((BigInteger)(uint)bits[2] << 64) | ((BigInteger)(uint)bits[1] << 32) | (uint)bits[0])
                        * BigInteger.Pow(10, scale - ((bits[3] >> 16) & 0xFF));
                var mb = new byte[16];
                m.ToByteArray(isUnsigned: true).CopyTo(mb, 0);
                w.Write((byte)17);
                w.Write((byte)(bits[3] < 0 ? 0 : 1));
                w.Write(mb);
                break;
            case 0x28 or 0x2A:
                var d = (DateTime)v;
                w.Write((byte)(t == 0x28 ? 3 : 8));
                if (t == 0x2A) w.Write(BitConverter.GetBytes(d.TimeOfDay.Ticks), 0, 5);
                w.Write(BitConverter.GetBytes(d.Date.Ticks / TimeSpan.TicksPerDay), 0, 3);
                break;
        }
    }
}
