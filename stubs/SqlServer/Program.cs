// Stand-in for Microsoft SQL Server (the site's ShiTi database). A TDS 7.2+ server on 127.0.0.1 that
// answers System.Data.SqlClient: PRELOGIN (no encryption), LOGIN7, SQL batches, RPC sp_executesql
// with typed parameters, attention. It runs the statements on a SQLite file and sends back result
// sets, row counts and errors; only what SQLite lacks (SELECT TOP n, SET options) is rewritten.
// The collation announced is Chinese_PRC_CI_AS (LCID 0x0804, code page 936): varchar/text
// parameters are decoded as GB18030.
// Usage: SqlServer --port 14330 --db App_Data/ShiTi.db --schema App_Data/ShiTi.sql
// (the database is created from the schema script when its file is missing).
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

static class Program
{
    internal static SqliteConnection Db;
    internal static Encoding Ansi;

    static void Main(string[] args)
    {
        int port = 14330; string db = "ShiTi.db", schema = null;
        for (int i = 0; i + 1 < args.Length; i += 2)
            switch (args[i])
            {
                case "--port": port = int.Parse(args[i + 1]); break;
                case "--db": db = args[i + 1]; break;
                case "--schema": schema = args[i + 1]; break;
            }
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        Ansi = Encoding.GetEncoding("GB18030");
        bool create = !File.Exists(db);
        Db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = db, Pooling = false }.ToString());
        Db.Open();
        if (create && schema != null)
            try { using var c = Db.CreateCommand(); c.CommandText = File.ReadAllText(schema); c.ExecuteNonQuery(); }
            catch { Db.Close(); File.Delete(db); throw; }
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" + port + ", database " + Path.GetFullPath(db));
        while (true)
        {
            var client = listener.AcceptTcpClient();
            // Every connection gets its own thread, yet all of them share the one SQLite
            // connection in Db and run their batches one at a time under its lock, whereas SQL
            // Server gives each connection its own session.
            new Thread(() => new Session(client).Run()) { IsBackground = true }.Start();
        }
    }
}

sealed class Session
{
    static readonly byte[] Collation = { 0x04, 0x08, 0xD0, 0x00, 0x00 }; // Chinese_PRC_CI_AS
    readonly TcpClient client;
    readonly NetworkStream net;
    readonly MemoryStream buf = new();
    readonly BinaryWriter w;
    int packetSize = 4096, lastDone = -1;
    bool fmtOnly;

    public Session(TcpClient c) { client = c; net = c.GetStream(); w = new BinaryWriter(buf); }

    public void Run()
    {
        using (client)
            try
            {
                for (byte[] m; (m = Read(out int type)) != null; Send())
                    switch (type)
                    {
                        case 0x12: w.Write(new byte[] { 0, 0, 11, 0, 6, 1, 0, 17, 0, 1, 0xFF, 11, 0, 0x0B, 0xB8, 0, 0, 2 }); break;
                        case 0x10: Login(m); break;
                        case 0x01: Exec(Encoding.Unicode.GetString(m, Headers(m), m.Length - Headers(m)), null, false); break;
                        case 0x03: Rpc(m); break;
                        // An attention is only answered, because the batch before it has already
                        // run to its end; SQL Server instead cancels the batch that is running.
                        case 0x06: Done(0xFD, 0x20, 0); break; // attention: the answer to it
                        default: Error("Unsupported TDS request " + type); Done(0xFD, 2, 0); break;
                    }
            }
            catch (Exception e) { if (e is not IOException) Console.Error.WriteLine(e); } // ends this connection only
    }

    byte[] Read(out int type)
    {
        var m = new MemoryStream(); var h = new byte[8]; type = 0;
        while (true)
        {
            if (!Fill(h)) return null;
            type = h[0];
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            if (!Fill(b)) return null;
            m.Write(b);
            if ((h[1] & 1) != 0) return m.ToArray();
        }
    }

    bool Fill(byte[] b)
    {
        for (int n = 0, r; n < b.Length; n += r)
            if ((r = net.Read(b, n, b.Length - n)) <= 0) return false;
        return true;
    }

    void Send()
    {
        var d = buf.ToArray(); buf.SetLength(0); lastDone = -1;
        int max = packetSize - 8, id = 1;
        for (int p = 0; ; p += max)
        {
            int n = Math.Min(max, d.Length - p); bool last = p + n >= d.Length;
            var pk = new byte[n + 8];
            pk[0] = 4; pk[1] = (byte)(last ? 1 : 0); pk[2] = (byte)((n + 8) >> 8); pk[3] = (byte)(n + 8); pk[6] = (byte)id++;
            Buffer.BlockCopy(d, p, pk, 8, n);
            net.Write(pk);
            if (last) return;
        }
    }

    /// <summary>
    /// Any user name and password are accepted without a check, and whatever database the login
    /// names maps to the same SQLite file, whereas SQL Server authenticates the login and opens the
    /// named database.
    /// </summary>
    void Login(byte[] m)
    {
        uint tds = Math.Min(BitConverter.ToUInt32(m, 4), 0x74000004u); // the client's, at most 7.4
        packetSize = Math.Clamp(BitConverter.ToInt32(m, 8), 512, 32767);
        string db = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2);
        EnvChange(1, db.Length > 0 ? db : "ShiTi", "master");
        w.Write((byte)0xE3); w.Write((ushort)8); w.Write((byte)7); w.Write((byte)5); w.Write(Collation); w.Write((byte)0);
        EnvChange(4, packetSize.ToString(), "4096");
        const string prog = "Microsoft SQL Server";
        w.Write((byte)0xAD); w.Write((ushort)(10 + prog.Length * 2)); w.Write((byte)1);
        w.Write(BitConverter.GetBytes(tds).Reverse().ToArray()); BVar(prog); w.Write(new byte[] { 11, 0, 0x0B, 0xB8 });
        Done(0xFD, 0, 0);
    }

    void Rpc(byte[] m)
    {
        int p = Headers(m), nl = U16(m, ref p); string name;
        if (nl == 0xFFFF) name = U16(m, ref p) == 10 ? "sp_executesql" : "#";
        else { name = Encoding.Unicode.GetString(m, p, nl * 2); p += nl * 2; }
        p += 2;
        var args = new List<KeyValuePair<string, object>>();
        while (p < m.Length)
        {
            int n = m[p++]; string pn = Encoding.Unicode.GetString(m, p, n * 2); p += n * 2 + 1;
            args.Add(new(pn, Value(m, ref p)));
        }
        name = name.ToLowerInvariant();
        // Only sp_executesql runs here. sp_reset_connection is accepted without resetting
        // anything, so an FMTONLY setting stays as it was, and any other procedure gets the
        // not-found error that SQL Server gives only for procedures that don't exist.
        if (name.EndsWith("sp_executesql") && args.Count > 0) Exec(args[0].Value as string, args.Skip(2), true);
        else if (!name.EndsWith("sp_reset_connection")) { Error("Could not find stored procedure '" + name + "'."); Done(0xFF, 3, 0); }
        w.Write((byte)0x79); w.Write(0);
        Done(0xFE, 0, 0);
    }

    // Runs a batch statement by statement; each gives its result set or row count, an error ends it.
    void Exec(string sql, IEnumerable<KeyValuePair<string, object>> ps, bool rpc)
    {
        byte token = (byte)(rpc ? 0xFF : 0xFD);
        lock (Program.Db)
            try
            {
                foreach (var st in Split(Regex.Replace(sql ?? "", @"\sSET FMTONLY OFF;$", ";SET FMTONLY OFF;")))
                {
                    // SET statements change nothing here except FMTONLY, whereas SQL Server
                    // applies each option to the session.
                    if (Regex.IsMatch(st, @"^\s*SET\s", RegexOptions.IgnoreCase)) // options; FMTONLY ON: metadata only
                    {
                        var fmt = Regex.Match(st, @"FMTONLY\s+(ON|OFF)", RegexOptions.IgnoreCase);
                        if (fmt.Success) fmtOnly = fmt.Groups[1].Value.ToUpperInvariant() == "ON";
                        More(token, 0, 0); continue;
                    }
                    if (fmtOnly && !Regex.IsMatch(st, @"^\s*SELECT\s", RegexOptions.IgnoreCase)) { More(token, 0, 0); continue; }
                    using var cmd = Program.Db.CreateCommand();
                    // Apart from a leading SELECT TOP n, which becomes a LIMIT, the statement goes
                    // to SQLite unchanged and runs by SQLite's syntax and typing rather than by
                    // T-SQL's.
                    cmd.CommandText = Translate(st);
                    foreach (var pv in ps ?? []) cmd.Parameters.AddWithValue(pv.Key, pv.Value ?? DBNull.Value);
                    using var r = cmd.ExecuteReader();
                    if (r.FieldCount > 0) More(token, 0x10, ResultSet(r), 0xC1);
                    else More(token, r.RecordsAffected >= 0 ? 0x10 : 0, Math.Max(r.RecordsAffected, 0));
                }
            }
            catch (Exception e) when (e is SqliteException or InvalidOperationException or ArgumentException)
            {
                Error(e.Message);
                More(token, 2, 0);
            }
        if (rpc) return; // DONEPROC ends an RPC
        if (lastDone < 0) More(token, 0, 0);
        buf.GetBuffer()[lastDone] &= 0xFE; // the last DONE of a batch says that nothing follows
    }

    static List<string> Split(string sql)
    {
        var list = new List<string>(); int start = 0; char q = '\0';
        for (int i = 0; i < sql.Length; i++)
        {
            char c = sql[i];
            if (q != '\0') { if (c == q) q = '\0'; }
            else if (c == '\'' || c == '"') q = c;
            else if (c == '[') q = ']';
            else if (c == ';') { list.Add(sql[start..i]); start = i + 1; }
        }
        list.Add(sql[start..]);
        return list.FindAll(s => s.Trim().Length > 0);
    }

    static string Translate(string st)
    {
        var m = Regex.Match(st, @"^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase);
        return m.Success ? m.Groups[1].Value + st[m.Length..] + " LIMIT " + m.Groups[2].Value : st;
    }

    int ResultSet(SqliteDataReader r)
    {
        int n = r.FieldCount;
        var decl = Enumerable.Range(0, n).Select(r.GetDataTypeName).ToArray();
        var names = Enumerable.Range(0, n).Select(r.GetName).ToArray();
        var rows = new List<object[]>();
        while (!fmtOnly && r.Read()) { var v = new object[n]; r.GetValues(v); rows.Add(v); }
        var kinds = new char[n];
        w.Write((byte)0x81); w.Write((ushort)n);
        for (int i = 0; i < n; i++)
        {
            // Each column's type comes from SQLite's declared type and from this result's values.
            // A character column becomes ntext when any value exceeds 4000 characters, and decimal
            // or money columns go out as float, whereas SQL Server sends each column's declared
            // type.
            char k = kinds[i] = Kind(decl[i].ToLowerInvariant(), rows, i);
            w.Write(0); w.Write((ushort)1); // user type; flags: nullable
            w.Write((byte)"&&hmo\xE7\x63\x22"["ilbfdstx".IndexOf(k)]);
            if (k is 'i' or 'l' or 'b' or 'f' or 'd') w.Write((byte)(k is 'i' ? 4 : k is 'b' ? 1 : 8));
            else if (k == 's') w.Write((ushort)8000); else w.Write(int.MaxValue);
            if (k is 's' or 't') w.Write(Collation);
            if (k is 't' or 'x') w.Write((byte)0); // table name: no parts
            BVar(names[i].Length > 128 ? names[i][..128] : names[i]);
        }
        foreach (var row in rows)
        {
            w.Write((byte)0xD1);
            for (int i = 0; i < n; i++) Cell(kinds[i], row[i] is DBNull ? null : row[i]);
        }
        return rows.Count;
    }

    // i int, l bigint, b bit, f float, d datetime, s nvarchar(4000), t ntext, x image
    static char Kind(string decl, List<object[]> rows, int i)
    {
        bool Any(Func<object, bool> f) => rows.Exists(x => x[i] is not DBNull && f(x[i]));
        if (decl.Contains("int")) return decl == "bigint" || Any(v => v is long l && (l > int.MaxValue || l < int.MinValue)) ? 'l' : 'i';
        if (decl == "bit") return 'b';
        if (decl is "float" or "real" or "double" or "decimal" or "numeric" or "money") return 'f';
        if (decl.Contains("date") || decl.Contains("time")) return 'd';
        if (decl is "image" or "blob" or "varbinary" or "binary") return 'x';
        if (decl.Contains("char") || decl.Contains("text")) return Any(v => Text(v).Length > 4000) ? 't' : 's';
        var first = rows.Select(x => x[i]).FirstOrDefault(v => v is not DBNull);
        return first is long ? Kind("int", rows, i) : first is double ? 'f' : first is byte[] ? 'x' : Kind("text", rows, i);
    }

    static string Text(object v) => v is byte[] b ? Encoding.UTF8.GetString(b) : Convert.ToString(v, CultureInfo.InvariantCulture);

    void Cell(char k, object v)
    {
        switch (k)
        {
            case 'i': case 'l': case 'b':
                long? l = v switch { long a => a, double d => (long)d, string s when long.TryParse(s, out var q) => q, _ => null };
                if (l == null) w.Write((byte)0);
                else if (k == 'b') { w.Write((byte)1); w.Write((byte)(l != 0 ? 1 : 0)); }
                else if (k == 'i') { w.Write((byte)4); w.Write((int)l); }
                else { w.Write((byte)8); w.Write(l.Value); }
                break;
            case 'f':
                double? f = v switch { double a => a, long a => a, string s when double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out var q) => q, _ => null };
                if (f == null) w.Write((byte)0); else { w.Write((byte)8); w.Write(f.Value); }
                break;
            case 'd':
                if (v is not string ds || !DateTime.TryParse(ds, CultureInfo.InvariantCulture, DateTimeStyles.None, out var t)) { w.Write((byte)0); break; }
                w.Write((byte)8); w.Write((t.Date - new DateTime(1900, 1, 1)).Days);
                w.Write((uint)Math.Min(Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3), 25919999));
                break;
            case 's':
                if (v == null) { w.Write((ushort)0xFFFF); break; }
                var sb = Encoding.Unicode.GetBytes(Text(v)); w.Write((ushort)sb.Length); w.Write(sb);
                break;
            default:
                var b = v == null ? null : k == 't' ? Encoding.Unicode.GetBytes(Text(v)) : v as byte[] ?? Encoding.UTF8.GetBytes(Text(v));
                if (b == null) { w.Write((byte)0); break; }
                w.Write((byte)16); w.Write(new byte[24]); w.Write(b.Length); w.Write(b); // text pointer, timestamp, data
                break;
        }
    }

    // One RPC parameter: TYPE_INFO then the value, as a value SQLite binds (dates as text).
    object Value(byte[] m, ref int p)
    {
        int t = m[p++], n;
        switch (t)
        {
            case 0x1F: return null;
            case 0x30: case 0x32: return Fixed(t, m, ref p, 1);
            case 0x34: return Fixed(t, m, ref p, 2);
            case 0x38: case 0x3A: case 0x3B: case 0x7A: return Fixed(t, m, ref p, 4);
            case 0x7F: case 0x3C: case 0x3D: case 0x3E: return Fixed(t, m, ref p, 8);
            case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x6E: case 0x24:
                p++; n = m[p++];
                return n == 0 ? null : Fixed(t, m, ref p, n);
            case 0x6A: case 0x6C:
                int scale = m[p + 2]; p += 3; n = m[p++];
                if (n == 0) return null;
                decimal d = 0; for (int i = n - 1; i >= 1; i--) d = d * 256 + m[p + i];
                // Decimal and numeric parameters arrive as double, so digits beyond a double's
                // precision are lost, whereas SQL Server keeps them exact. Money parameters
                // likewise become double.
                d = d / (decimal)Math.Pow(10, scale) * (m[p] == 1 ? 1 : -1); p += n;
                return (double)d;
            case 0xA5: case 0xAD: case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                bool plp = U16(m, ref p) == 0xFFFF;
                if (t is not (0xA5 or 0xAD)) p += 5;
                if (plp) return Plp(t, m, ref p);
                n = U16(m, ref p);
                return n == 0xFFFF ? null : Bytes(t, m, ref p, n);
            case 0x22: case 0x23: case 0x63:
                p += 4; if (t != 0x22) p += 5;
                n = BitConverter.ToInt32(m, p); p += 4;
                return n < 0 ? null : Bytes(t, m, ref p, n);
            default: throw new NotSupportedException("Unsupported parameter type " + t);
        }
    }

    // A (max) value: total length, then chunks each with its length, up to an empty one.
    static object Plp(int t, byte[] m, ref int p)
    {
        if (BitConverter.ToInt64(m, p) == -1) { p += 8; return null; }
        var all = new MemoryStream();
        for (p += 8; ;)
        {
            int n = BitConverter.ToInt32(m, p); p += 4;
            if (n == 0) break;
            all.Write(m, p, n); p += n;
        }
        int at = 0; return Bytes(t, all.ToArray(), ref at, (int)all.Length);
    }

    static object Bytes(int t, byte[] m, ref int p, int n)
    {
        int at = p; p += n;
        return t switch
        {
            0xE7 or 0xEF or 0x63 => Encoding.Unicode.GetString(m, at, n),
            0xA7 or 0xAF or 0x23 => Program.Ansi.GetString(m, at, n),
            _ => m[at..(at + n)],
        };
    }

    static object Fixed(int t, byte[] m, ref int p, int n)
    {
        int at = p; p += n;
        switch (t)
        {
            case 0x3B: case 0x3E: case 0x6D: return n == 4 ? BitConverter.ToSingle(m, at) : BitConverter.ToDouble(m, at);
            case 0x3C: case 0x7A: case 0x6E:
                long money = n == 4 ? BitConverter.ToInt32(m, at) : (long)BitConverter.ToInt32(m, at) << 32 | BitConverter.ToUInt32(m, at + 4);
                return money / 10000.0;
            case 0x3A: case 0x3D: case 0x6F:
                var t0 = new DateTime(1900, 1, 1);
                var dt = n == 4 ? t0.AddDays(BitConverter.ToUInt16(m, at)).AddMinutes(BitConverter.ToUInt16(m, at + 2))
                    : t0.AddDays(BitConverter.ToInt32(m, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(m, at + 4) / 0.3));
                return dt.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
            case 0x24: return new Guid(m.AsSpan(at, 16)).ToString();
            default:
                long l = n == 1 ? m[at] : n == 2 ? BitConverter.ToInt16(m, at) : n == 4 ? BitConverter.ToInt32(m, at) : BitConverter.ToInt64(m, at);
                return l;
        }
    }

    static int Headers(byte[] m) => BitConverter.ToInt32(m, 0); // ALL_HEADERS: their total length

    static int U16(byte[] m, ref int p) { p += 2; return BitConverter.ToUInt16(m, p - 2); }

    void BVar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    void USVar(string s) { w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    void EnvChange(byte type, string now, string old)
    {
        w.Write((byte)0xE3); w.Write((ushort)(3 + 2 * (now.Length + old.Length))); w.Write(type); BVar(now); BVar(old);
    }

    void Error(string msg)
    {
        if (msg.Length > 2000) msg = msg[..2000];
        w.Write((byte)0xAA); w.Write((ushort)(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + 10 + 1 + 4));
        w.Write(50000); w.Write((byte)1); w.Write((byte)16); USVar(msg); BVar("ShiTi"); BVar(""); w.Write(1);
    }

    // DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF); status 0x10: count is set, 0x2: error.
    void Done(byte token, int status, int count, int cmd = 0)
    {
        w.Write(token); w.Write((ushort)status); w.Write((ushort)cmd); w.Write((long)count);
    }

    // A statement's DONE says that more follows; the batch's last one is mended when the batch ends.
    void More(byte token, int status, int count, int cmd = 0) { lastDone = (int)buf.Position + 1; Done(token, status | 1, count, cmd); }
}
