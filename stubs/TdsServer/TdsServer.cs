// TdsServer: a stand-in for SQL Server for this project's tests and runs. It answers the TDS
// protocol (written from the MS-TDS specification, TDS 7.4, no encryption) on 127.0.0.1 and runs
// each statement on SQLite through Microsoft.Data.Sqlite.
// Usage: TdsServer PORT DBFILE SCHEMA.sql   (DBFILE is deleted and created anew from SCHEMA.sql)
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

/// <summary>
/// Accepts TCP clients on a loopback port, runs each on its own thread, reads whole TDS messages,
/// and answers prelogin, login, SQL batch and RPC requests by building token streams that Send cuts
/// into packets. All sessions run their statements on one shared SQLite connection under a lock, so
/// statements must be in SQLite's dialect and sessions see each other's changes at once, unlike SQL
/// Server, where each session has its own context.
/// </summary>
static class TdsServer
{
    static SqliteConnection db;
    static readonly object gate = new();
    static readonly byte[] collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // Latin1_General, CI_AS
    static readonly Encoding U = Encoding.Unicode;

    static void Main(string[] a)
    {
        if (a.Length < 3) { Console.Error.WriteLine("usage: TdsServer PORT DBFILE SCHEMA.sql"); Environment.Exit(2); }
        foreach (var f in new[] { a[1], a[1] + "-journal", a[1] + "-wal", a[1] + "-shm" }) if (File.Exists(f)) File.Delete(f);
        db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = a[1], Pooling = false }.ToString());
        db.Open();
        using (var c = db.CreateCommand()) { c.CommandText = File.ReadAllText(a[2]); c.ExecuteNonQuery(); }
        var l = new TcpListener(IPAddress.Loopback, int.Parse(a[0]));
        l.Start();
        Console.WriteLine("listening on 127.0.0.1:" + a[0]);
        while (true)
        {
            var s = l.AcceptTcpClient();
            new Thread(() => Serve(s)) { IsBackground = true }.Start();
        }
    }

    static void Serve(TcpClient s)
    {
        byte pkt = 1;
        try
        {
            using var ns = s.GetStream();
            s.NoDelay = true;
            while (true)
            {
                var (type, m) = Receive(ns);
                if (m == null) return;
                var o = new MemoryStream();
                if (type == 0x12) PreLogin(o);
                else if (type == 0x10) Login(o, m);
                else if (type == 0x01) Exec(o, U.GetString(m, I32(m, 0), m.Length - I32(m, 0)), new(), false);
                else if (type == 0x03) Rpc(o, m);
                else if (type == 0x06) Done(o, 0xFD, 0x20, 0, 0);
                else Done(o, 0xFD, 0, 0, 0);
                Send(ns, o.ToArray(), ref pkt);
            }
        }
        catch (Exception) { }
        finally { s.Close(); }
    }

    static (int, byte[]) Receive(Stream ns)
    {
        var ms = new MemoryStream();
        var h = new byte[8];
        while (true)
        {
            if (!Fill(ns, h)) return (0, null);
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            if (!Fill(ns, b)) return (0, null);
            ms.Write(b);
            if ((h[1] & 1) != 0) return (h[0], ms.ToArray());
        }
    }

    static bool Fill(Stream ns, byte[] b)
    {
        for (int n = 0, r; n < b.Length; n += r)
            if ((r = ns.Read(b, n, b.Length - n)) <= 0) return false;
        return true;
    }

    // Replies go as type 4 (tabular result) packets of at most 4096 bytes.
    static void Send(Stream ns, byte[] d, ref byte pkt)
    {
        int off = 0;
        do
        {
            int n = Math.Min(4088, d.Length - off);
            bool last = off + n == d.Length;
            var p = new byte[n + 8];
            p[0] = 4; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
            p[5] = 0x33; p[6] = pkt++;
            Array.Copy(d, off, p, 8, n);
            ns.Write(p);
            off += n;
        } while (off < d.Length);
    }

    static void PreLogin(MemoryStream o)
    {
        // Options: VERSION, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT, MARS; then the data.
        byte[][] data = { new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[] { 0 } };
        byte[] ids = { 0, 1, 2, 4 };
        int off = ids.Length * 5 + 1;
        for (int i = 0; i < ids.Length; i++)
        {
            o.WriteByte(ids[i]); o.WriteByte((byte)(off >> 8)); o.WriteByte((byte)off);
            o.WriteByte(0); o.WriteByte((byte)data[i].Length);
            off += data[i].Length;
        }
        o.WriteByte(0xFF);
        foreach (var d in data) o.Write(d);
    }

    /// <summary>
    /// Any login is accepted without checking the user or password, and the requested database name
    /// is echoed back unchecked; SQL Server authenticates the login and fails it for a database
    /// that does not exist.
    /// </summary>
    static void Login(MemoryStream o, byte[] m)
    {
        string dbName = m.Length > 72 && U16(m, 70) > 0 ? U.GetString(m, U16(m, 68), U16(m, 70) * 2) : "master";
        EnvChange(o, 1, dbName, "master");
        var t = new MemoryStream();
        t.WriteByte(7); t.WriteByte(5); t.Write(collation); t.WriteByte(0);
        Token(o, 0xE3, t.ToArray());
        t = new MemoryStream();
        t.WriteByte(1); t.Write(new byte[] { 0x74, 0, 0, 4 }); BVar(t, "TdsServer"); t.Write(new byte[] { 15, 0, 0x07, 0xD0 });
        Token(o, 0xAD, t.ToArray());
        // The packet size is reported as 4096 whatever the client asked for, whereas SQL Server
        // grants the requested size within its limits.
        EnvChange(o, 4, "4096", "4096");
        Done(o, 0xFD, 0, 0, 0);
    }

    static void EnvChange(MemoryStream o, byte type, string nv, string old)
    {
        var t = new MemoryStream();
        t.WriteByte(type); BVar(t, nv); BVar(t, old);
        Token(o, 0xE3, t.ToArray());
    }

    static void Token(MemoryStream o, byte tok, byte[] body)
    {
        o.WriteByte(tok); W16(o, body.Length); o.Write(body);
    }

    static void Done(MemoryStream o, byte tok, int status, int cmd, long count)
    {
        o.WriteByte(tok); W16(o, status); W16(o, cmd); o.Write(BitConverter.GetBytes(count));
    }

    // RPC request: only sp_executesql (ProcID 10): @stmt, @params, then the values.
    static void Rpc(MemoryStream o, byte[] m)
    {
        int p = I32(m, 0);
        bool executesql = U16(m, p) == 0xFFFF && U16(m, p + 2) == 10;
        p += 6;
        var ps = new List<(string, object)>();
        try
        {
            while (executesql && p < m.Length && m[p] != 0xFF && m[p] != 0x80)
            {
                int n = m[p++];
                string name = U.GetString(m, p, n * 2); p += n * 2 + 1;
                ps.Add((name, Value(m, ref p)));
            }
            if (!executesql || ps.Count == 0 || ps[0].Item2 is not string)
                throw new NotSupportedException("TdsServer: only sp_executesql is supported");
        }
        catch (Exception e) { Error(o, e.Message, 0xFE); return; }
        Exec(o, (string)ps[0].Item2, ps.Skip(2).ToList(), true);
    }

    // Reads one TYPE_INFO and value of an RPC parameter: INTN or NVARCHAR (the long form as PLP).
    static object Value(byte[] m, ref int p)
    {
        int t = m[p++];
        if (t == 0x26)
        {
            p++; int n = m[p++];
            if (n == 0) return null;
            var s = m.AsSpan(p, n); p += n;
            return n == 1 ? s[0] : n == 2 ? BitConverter.ToInt16(s) : n == 4 ? BitConverter.ToInt32(s) : BitConverter.ToInt64(s);
        }
        // Parameters of any other type end the request with an error in this stub, whereas SQL
        // Server also accepts types such as bit, datetime or varbinary.
        if (t != 0xE7) throw new NotSupportedException("TdsServer: unsupported parameter type 0x" + t.ToString("X2"));
        int max = U16(m, p); p += 7;
        byte[] b;
        if (max == 0xFFFF) b = Plp(m, ref p);
        else { int len = U16(m, p); p += 2; b = len == 0xFFFF ? null : m[p..(p + len)]; if (b != null) p += len; }
        return b == null ? null : U.GetString(b);
    }

    static byte[] Plp(byte[] m, ref int p)
    {
        ulong total = BitConverter.ToUInt64(m, p); p += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32(m, p)) != 0; p += n) { p += 4; ms.Write(m, p, n); }
        p += 4;
        return ms.ToArray();
    }

    // T-SQL's ISNULL(a,b) is a keyword in SQLite (postfix "x ISNULL"), so no function of that name
    // can be added: the call is renamed to SQLite's IFNULL, outside string literals and comments.
    static readonly Regex isnull = new(@"'(?:[^']|'')*'|--[^\n]*|/\*.*?\*/|\bISNULL(?=\s*\()", RegexOptions.IgnoreCase | RegexOptions.Singleline);
    static readonly Regex pname = new(@"@\w+");

    static void Exec(MemoryStream o, string sql, List<(string, object)> ps, bool rpc)
    {
        byte inner = rpc ? (byte)0xFF : (byte)0xFD; // DONEINPROC inside sp_executesql, else DONE
        sql = isnull.Replace(sql, x => x.Value[0] == '\'' || x.Value[0] == '-' || x.Value[0] == '/' ? x.Value : "IFNULL");
        var o2 = new MemoryStream();
        int lastDone = -1;
        try
        {
            lock (gate)
            {
                using var cmd = db.CreateCommand();
                cmd.CommandText = sql;
                foreach (Match x in pname.Matches(sql))
                {
                    if (cmd.Parameters.Contains(x.Value)) continue;
                    var f = ps.FindIndex(q => string.Equals(q.Item1.TrimStart('@'), x.Value[1..], StringComparison.OrdinalIgnoreCase));
                    if (f >= 0) cmd.Parameters.AddWithValue(x.Value, ps[f].Item2 ?? DBNull.Value);
                }
                using var r = cmd.ExecuteReader();
                do
                {
                    if (r.FieldCount == 0) continue;
                    var rows = new List<object[]>();
                    while (r.Read()) { var v = new object[r.FieldCount]; r.GetValues(v); rows.Add(v); }
                    Result(o2, r, rows);
                    lastDone = (int)o2.Length;
                    Done(o2, inner, 0x11, 0xC1, rows.Count);
                } while (r.NextResult());
                r.Close();
                if (lastDone < 0 && r.RecordsAffected >= 0) { lastDone = (int)o2.Length; Done(o2, inner, 0x11, 0xC5, r.RecordsAffected); }
            }
        }
        catch (Exception e) { Error(o, e.Message, rpc ? (byte)0xFE : (byte)0xFD); return; }
        var buf = o2.ToArray();
        if (!rpc && lastDone >= 0) buf[lastDone + 1] &= 0xFE; // last DONE of a batch is final
        o.Write(buf);
        if (rpc) { o.WriteByte(0x79); o.Write(BitConverter.GetBytes(0)); Done(o, 0xFE, 0, 0xE0, 0); }
        else if (lastDone < 0) Done(o, 0xFD, 0, 0, 0);
    }

    // Column types come from the values: integers -> int (bigint if any value needs it),
    // anything else -> nvarchar(4000), or nvarchar(max) when a value is longer.
    static void Result(MemoryStream o, SqliteDataReader r, List<object[]> rows)
    {
        int nc = r.FieldCount;
        var kind = new int[nc]; // 0 null only, 1 int, 2 bigint, 4 nvarchar, 5 nvarchar(max)
        foreach (var row in rows)
            for (int i = 0; i < nc; i++)
            {
                var v = row[i];
                int k = v switch
                {
                    DBNull => 0,
                    long l => l is >= int.MinValue and <= int.MaxValue ? 1 : 2,
                    string s => s.Length > 4000 ? 5 : 4,
                    _ => 4
                };
                kind[i] = Math.Max(kind[i], k);
            }
        o.WriteByte(0x81); W16(o, nc);
        for (int i = 0; i < nc; i++)
        {
            if (kind[i] == 0) kind[i] = 4;
            o.Write(new byte[] { 0, 0, 0, 0, 1, 0 }); // UserType, Flags = nullable
            switch (kind[i])
            {
                case 1: o.WriteByte(0x26); o.WriteByte(4); break;
                case 2: o.WriteByte(0x26); o.WriteByte(8); break;
                default: o.WriteByte(0xE7); W16(o, kind[i] == 5 ? 0xFFFF : 8000); o.Write(collation); break;
            }
            var name = r.GetName(i);
            BVar(o, name.Length > 128 ? name[..128] : name);
        }
        foreach (var row in rows)
        {
            o.WriteByte(0xD1);
            for (int i = 0; i < nc; i++)
            {
                var v = row[i];
                bool nul = v is DBNull;
                switch (kind[i])
                {
                    case 1: o.WriteByte((byte)(nul ? 0 : 4)); if (!nul) o.Write(BitConverter.GetBytes((int)(long)v)); break;
                    case 2: o.WriteByte((byte)(nul ? 0 : 8)); if (!nul) o.Write(BitConverter.GetBytes((long)v)); break;
                    default:
                        var b = nul ? null : U.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
                        if (kind[i] == 4) { W16(o, nul ? 0xFFFF : b.Length); if (!nul) o.Write(b); }
                        else if (nul) o.Write(BitConverter.GetBytes(ulong.MaxValue));
                        else
                        {
                            o.Write(BitConverter.GetBytes((ulong)b.Length));
                            if (b.Length > 0) { o.Write(BitConverter.GetBytes(b.Length)); o.Write(b); }
                            o.Write(BitConverter.GetBytes(0));
                        }
                        break;
                }
            }
        }
    }

    // ERROR token (number 50000, class 16) then a DONE/DONEPROC with DONE_ERROR.
    static void Error(MemoryStream o, string msg, byte doneTok)
    {
        if (msg.Length > 4000) msg = msg[..4000];
        var t = new MemoryStream();
        // Every failure gets this one number, class and state, whereas SQL Server reports each
        // error's own number and severity.
        t.Write(BitConverter.GetBytes(50000)); t.WriteByte(1); t.WriteByte(16);
        W16(t, msg.Length); t.Write(U.GetBytes(msg));
        BVar(t, "TdsServer"); BVar(t, ""); t.Write(BitConverter.GetBytes(1));
        Token(o, 0xAA, t.ToArray());
        Done(o, doneTok, 0x02, 0, 0);
    }

    static void BVar(MemoryStream o, string s) { o.WriteByte((byte)s.Length); o.Write(U.GetBytes(s)); }
    static void W16(MemoryStream o, int v) { o.WriteByte((byte)v); o.WriteByte((byte)(v >> 8)); }
    static int U16(byte[] m, int p) => m[p] | m[p + 1] << 8;
    static int I32(byte[] m, int p) => BitConverter.ToInt32(m, p);
}
