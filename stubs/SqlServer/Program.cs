// Stands in for Microsoft SQL Server: a TDS 7.4 server (no encryption) on 127.0.0.1 that keeps one
// SQLite file per catalog and runs the T-SQL the project sends by rewriting it for SQLite.
// Usage: SqlServer [--port 1433] [--data <folder>] [script.sql ...]
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SqlServer
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            int port = 1433; string data = "data"; var scripts = new List<string>();
            for (int i = 0; i < args.Length; i++)
            {
                if (args[i] == "--port") port = int.Parse(args[++i]);
                else if (args[i] == "--data") data = args[++i];
                else scripts.Add(args[i]);
            }
            var srv = new Server(Path.GetFullPath(data));
            foreach (var f in scripts)
            {
                var s = new Session(srv, 0) { Login = "sa", Host = "script", App = "script" };
                s.Open("master");
                foreach (var batch in Server.SplitGo(File.ReadAllText(f)))
                {
                    s.Out.Clear();
                    lock (srv) s.RunBatch(batch);
                    foreach (var o in s.Out)
                        if (o is SqlErr e) Console.Error.WriteLine($"{Path.GetFileName(f)}: Msg {e.Number}: {e.Message}");
                }
                s.Close();
            }
            var l = new TcpListener(IPAddress.Loopback, port);
            l.Start();
            Console.WriteLine($"listening on 127.0.0.1:{port}");
            while (true)
            {
                var c = l.AcceptTcpClient();
                new Thread(() => new TdsConn(srv, c).Run()) { IsBackground = true }.Start();
            }
        }
    }

    /// <summary>One client connection: TDS packets in, tokens out.</summary>
    class TdsConn
    {
        readonly Server srv; readonly TcpClient tcp; readonly NetworkStream ns; Session s; int pktSize = 4096;
        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        public TdsConn(Server srv, TcpClient c) { this.srv = srv; tcp = c; ns = c.GetStream(); tcp.NoDelay = true; }

        public void Run()
        {
            try
            {
                while (true)
                {
                    var msg = Read(out byte type, out byte status);
                    if (msg == null) break;
                    switch (type)
                    {
                        case 0x12: Send(4, PreLogin()); break;
                        case 0x10: if (!Login(msg)) return; break;
                        case 0x01: case 0x03: case 0x0E:
                            if ((status & 0x18) != 0) lock (srv) s.Reset();
                            var w = new TokenWriter();
                            lock (srv)
                            {
                                s.Out.Clear();
                                if (type == 0x01) s.RunBatch(Encoding.Unicode.GetString(msg, SkipHeaders(msg), msg.Length - SkipHeaders(msg)));
                                else if (type == 0x03) Rpc(msg);
                                else Trans(msg, w);
                                w.WriteOutput(s.Out, type == 0x03);
                            }
                            Send(4, w.ToArray()); break;
                        // The attention is handled only after the batch before it has finished,
                        // because this loop reads and runs one message at a time, so nothing is
                        // cancelled; SQL Server interrupts the running request.
                        case 0x06: { var w2 = new TokenWriter(); w2.Done(0x20, 0, 0, 0xFD); Send(4, w2.ToArray()); break; }
                    }
                }
            }
            catch (IOException) { }
            catch (SocketException) { }
            catch (Exception e) { Console.Error.WriteLine(e); }
            finally { lock (srv) s?.Close(); tcp.Close(); }
        }

        byte[] Read(out byte type, out byte status)
        {
            var ms = new MemoryStream(); type = 0; status = 0; var h = new byte[8];
            do
            {
                if (!Fill(h)) return null;
                type = h[0]; status = h[1];
                var body = new byte[((h[2] << 8) | h[3]) - 8];
                if (!Fill(body)) return null;
                ms.Write(body);
            } while ((status & 1) == 0);
            return ms.ToArray();
        }
        bool Fill(byte[] b) { int o = 0; while (o < b.Length) { int n = ns.Read(b, o, b.Length - o); if (n <= 0) return false; o += n; } return true; }

        void Send(byte type, byte[] data)
        {
            int max = pktSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                var p = new byte[n + 8];
                p[0] = type; p[1] = (byte)(off + n >= data.Length ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
                p[4] = (byte)((s?.Spid ?? 0) >> 8); p[5] = (byte)(s?.Spid ?? 0); p[6] = id++;
                Buffer.BlockCopy(data, off, p, 8, n); ns.Write(p); off += n;
            } while (off < data.Length);
        }

        static byte[] PreLogin()
        {
            // options: VERSION, ENCRYPTION (NOT_SUP), INSTOPT, THREADID, MARS
            var opts = new (byte id, byte[] v)[] { (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
            var ms = new MemoryStream(); int off = opts.Length * 5 + 1; var data = new MemoryStream();
            foreach (var (id, v) in opts) { ms.WriteByte(id); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte(0); ms.WriteByte((byte)v.Length); data.Write(v); off += v.Length; }
            ms.WriteByte(0xFF); ms.Write(data.ToArray()); return ms.ToArray();
        }

        bool Login(byte[] m)
        {
            string Str(int at) { int o = BitConverter.ToUInt16(m, at), n = BitConverter.ToUInt16(m, at + 2); return Encoding.Unicode.GetString(m, o, n * 2); }
            int reqPkt = BitConverter.ToInt32(m, 8);
            s = srv.NewSession();
            // The password in the login record is never read, so any login is accepted, whereas
            // SQL Server checks the credentials and fails the login otherwise; the process id is
            // taken from the socket's owner where it can be found, while SQL Server keeps the id
            // the client reports.
            s.HostPid = PeerPid() ?? BitConverter.ToInt32(m, 16); s.Host = Str(36); s.Login = Str(40); s.App = Str(48);
            string db = Str(68); if (db == "") db = "master";
            var w = new TokenWriter();
            var name = srv.FindCatalog(db);
            if (name == null)
            {
                w.Error(new SqlErr(4060, $"Cannot open database \"{db}\" requested by the login. The login failed.", 11));
                w.Done(2, 0, 0, 0xFD); Send(4, w.ToArray()); return false;
            }
            lock (srv) s.Open(name);
            if (reqPkt >= 512 && reqPkt <= 32767) pktSize = reqPkt;
            s.InitialCatalog = name;
            w.EnvDb(name, "master");
            w.Env(7, Collation, new byte[0]);
            w.EnvStr(2, "us_english", "");
            w.EnvStr(4, pktSize.ToString(), "4096");
            // LOGINACK
            var ack = new TokenWriter(); ack.B(1); ack.BE32(0x74000004); ack.BVar("Microsoft SQL Server"); ack.B(15); ack.B(0); ack.B(0x07); ack.B(0xD0);
            var a = ack.ToArray(); w.B(0xAD); w.U16(a.Length); w.Bytes(a);
            if ((m[27] & 0x10) != 0) { w.B(0xAE); w.B(0xFF); }
            w.Done(0, 0, 0, 0xFD);
            Send(4, w.ToArray());
            return true;
        }

        /// <summary>The client's process id, found through the socket's owner (the client runs on this machine).</summary>
        int? PeerPid()
        {
            try
            {
                int rp = ((IPEndPoint)tcp.Client.RemoteEndPoint).Port, lp = ((IPEndPoint)tcp.Client.LocalEndPoint).Port; string inode = null;
                foreach (var f in new[] { "/proc/net/tcp", "/proc/net/tcp6" })
                    if (inode == null && File.Exists(f))
                        foreach (var line in File.ReadLines(f).Skip(1))
                        {
                            var p = line.Split(' ', StringSplitOptions.RemoveEmptyEntries);
                            if (Convert.ToInt32(p[1].Split(':')[1], 16) == rp && Convert.ToInt32(p[2].Split(':')[1], 16) == lp) { inode = p[9]; break; }
                        }
                if (inode == null) return null;
                var target = "socket:[" + inode + "]";
                foreach (var d in Directory.GetDirectories("/proc"))
                {
                    if (!int.TryParse(Path.GetFileName(d), out int pid)) continue;
                    try { foreach (var fd in Directory.GetFiles(d + "/fd")) if (new FileInfo(fd).LinkTarget == target) return pid; } catch (Exception) { }
                }
            }
            catch (Exception) { }
            return null;
        }

        static int SkipHeaders(byte[] m) => m.Length >= 4 && BitConverter.ToInt32(m, 0) <= m.Length && BitConverter.ToInt32(m, 0) >= 4 ? BitConverter.ToInt32(m, 0) : 0;

        /// <summary>
        /// Begin, commit and rollback requests only answer with an ENVCHANGE token that carries the
        /// session id as the transaction descriptor; unlike SQL Server, nothing here starts or ends
        /// a transaction on the data.
        /// </summary>
        void Trans(byte[] m, TokenWriter w)
        {
            int p = SkipHeaders(m); int req = BitConverter.ToUInt16(m, p);
            var id = BitConverter.GetBytes((long)s.Spid);
            if (req == 5) w.Env(8, id, new byte[0]);
            else if (req == 7) w.Env(9, new byte[0], id);
            else if (req == 8) w.Env(10, new byte[0], id);
        }

        void Rpc(byte[] m)
        {
            var r = new TdsReader(m, SkipHeaders(m));
            int nl = r.U16(); string proc;
            if (nl == 0xFFFF) { int id = r.U16(); proc = id == 10 ? "sp_executesql" : "#" + id; }
            else proc = r.Str(nl);
            r.U16();
            var ps = new List<RpcParam>();
            while (r.P < m.Length)
            {
                if (m[r.P] == 0x80 || m[r.P] == 0xFF) break;
                var p = new RpcParam { Name = r.Str(r.B()) }; p.Output = (r.B() & 1) != 0;
                var ti = r.TypeInfo(); p.Value = r.Value(ti); p.Type = ti.SqlName();
                ps.Add(p);
            }
            s.RunRpc(proc, ps);
        }
    }

    public class RpcParam { public string Name, Type; public object Value; public bool Output; }

    class TypeInfo
    {
        public byte T; public int Len; public byte Prec, Scale; public bool Plp;
        public string SqlName() => T switch
        {
            0x26 or 0x30 or 0x34 or 0x38 or 0x7F => Len == 8 || T == 0x7F ? "bigint" : "int",
            0x68 or 0x32 => "bit", 0x6A or 0x6C or 0x37 or 0x3F => $"decimal({Prec},{Scale})", 0x6E or 0x3C or 0x7A => "money",
            0x6D or 0x3E or 0x3B => "float", 0x6F or 0x3D or 0x3A or 0x28 or 0x2A or 0x2B => "datetime",
            0xA5 or 0xAD or 0x22 => "varbinary", _ => "nvarchar"
        };
    }

    class TdsReader
    {
        readonly byte[] m; public int P;
        public TdsReader(byte[] m, int p) { this.m = m; P = p; }
        public byte B() => m[P++];
        public int U16() { int v = BitConverter.ToUInt16(m, P); P += 2; return v; }
        public int I32() { int v = BitConverter.ToInt32(m, P); P += 4; return v; }
        public string Str(int chars) { var s = Encoding.Unicode.GetString(m, P, chars * 2); P += chars * 2; return s; }
        public TypeInfo TypeInfo()
        {
            var t = new TypeInfo { T = B() };
            switch (t.T)
            {
                case 0x30: t.Len = 1; break; case 0x32: t.Len = 1; break; case 0x34: t.Len = 2; break; case 0x38: t.Len = 4; break;
                case 0x7F: case 0x3E: case 0x3D: case 0x3C: t.Len = 8; break; case 0x3B: case 0x3A: case 0x7A: t.Len = 4; break;
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: t.Len = B(); break;
                case 0x6A: case 0x6C: case 0x37: case 0x3F: t.Len = B(); t.Prec = B(); t.Scale = B(); break;
                case 0x28: break;
                case 0x29: case 0x2A: case 0x2B: t.Scale = B(); break;
                case 0xA7: case 0xAF: case 0xE7: case 0xEF: t.Len = U16(); P += 5; t.Plp = t.Len == 0xFFFF; break;
                case 0xA5: case 0xAD: t.Len = U16(); t.Plp = t.Len == 0xFFFF; break;
                case 0x23: case 0x63: t.Len = I32(); P += 5; break;
                case 0x22: t.Len = I32(); break;
                case 0xF1: if (B() != 0) { P += B() * 2; P += U16() * 2; P += B() * 2; } t.Plp = true; break;
                default: throw new SqlErr(8009, $"Unsupported parameter type 0x{t.T:X2}.");
            }
            return t;
        }
        public object Value(TypeInfo t)
        {
            byte[] data;
            if (t.Plp)
            {
                ulong total = BitConverter.ToUInt64(m, P); P += 8;
                if (total == ulong.MaxValue) return null;
                var ms = new MemoryStream();
                while (true) { int n = I32(); if (n == 0) break; ms.Write(m, P, n); P += n; }
                data = ms.ToArray();
            }
            else
            {
                int n;
                switch (t.T)
                {
                    case 0x30: case 0x32: case 0x34: case 0x38: case 0x7F: case 0x3E: case 0x3D: case 0x3C: case 0x3B: case 0x3A: case 0x7A: n = t.Len; break;
                    case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0xA5: case 0xAD: n = U16(); if (n == 0xFFFF) return null; break;
                    case 0x23: case 0x63: case 0x22: { int tp = B(); if (tp == 0) return null; P += tp + 8; n = I32(); break; }
                    default: n = B(); if (n == 0) return null; break;
                }
                data = new byte[n]; Buffer.BlockCopy(m, P, data, 0, n); P += n;
            }
            switch (t.T)
            {
                case 0x26: case 0x30: case 0x34: case 0x38: case 0x7F:
                    return data.Length switch { 1 => (long)data[0], 2 => (long)BitConverter.ToInt16(data), 4 => (long)BitConverter.ToInt32(data), _ => BitConverter.ToInt64(data) };
                case 0x68: case 0x32: return (long)(data[0] != 0 ? 1 : 0);
                case 0x6D: case 0x3E: case 0x3B: return data.Length == 4 ? (double)BitConverter.ToSingle(data) : BitConverter.ToDouble(data);
                case 0x6E: case 0x3C: case 0x7A:
                    return data.Length == 4 ? BitConverter.ToInt32(data) / 10000m : (((long)BitConverter.ToInt32(data) << 32) | BitConverter.ToUInt32(data, 4)) / 10000m;
                case 0x6A: case 0x6C: case 0x37: case 0x3F:
                    {
                        var mag = new System.Numerics.BigInteger(data.AsSpan(1), true, false);
                        var d = (decimal)mag / (decimal)Math.Pow(10, t.Scale);
                        return data[0] == 1 ? d : -d;
                    }
                case 0x6F: case 0x3D: case 0x3A:
                    if (data.Length == 4) return Types.Iso(new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(data)).AddMinutes(BitConverter.ToUInt16(data, 2)));
                    return Types.Iso(new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(data)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) / 0.3)));
                case 0x28: return Types.Iso(new DateTime(1, 1, 1).AddDays(data[0] | data[1] << 8 | data[2] << 16));
                case 0x2A: case 0x2B:
                    {
                        int tl = t.Scale <= 2 ? 3 : t.Scale <= 4 ? 4 : 5; long ticks = 0;
                        for (int i = tl - 1; i >= 0; i--) ticks = ticks * 256 + data[i];
                        for (int i = t.Scale; i < 7; i++) ticks *= 10;
                        int days = data[tl] | data[tl + 1] << 8 | data[tl + 2] << 16;
                        return Types.Iso(new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks));
                    }
                case 0x29: return data.Length.ToString();
                case 0x24: return new Guid(data).ToString().ToUpperInvariant();
                case 0xA7: case 0xAF: case 0x23: return Types.NormDate(Encoding.Latin1.GetString(data));
                case 0xE7: case 0xEF: case 0x63: case 0xF1: return Types.NormDate(Encoding.Unicode.GetString(data));
                default: return data;
            }
        }
    }

    /// <summary>Builds the token stream of a response.</summary>
    class TokenWriter
    {
        readonly MemoryStream ms = new MemoryStream();
        static readonly byte[] Coll = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        public byte[] ToArray() => ms.ToArray();
        public void B(int b) => ms.WriteByte((byte)b);
        public void U16(int v) { B(v); B(v >> 8); }
        public void I32(int v) => ms.Write(BitConverter.GetBytes(v));
        public void BE32(uint v) { B((int)(v >> 24)); B((int)(v >> 16)); B((int)(v >> 8)); B((int)v); }
        public void I64(long v) => ms.Write(BitConverter.GetBytes(v));
        public void Bytes(byte[] b) => ms.Write(b);
        public void BVar(string s) { s ??= ""; B(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void USVar(string s) { s ??= ""; U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void Env(int type, byte[] nv, byte[] ov) { B(0xE3); U16(3 + nv.Length + ov.Length); B(type); B(nv.Length); Bytes(nv); B(ov.Length); Bytes(ov); }
        public void EnvStr(int type, string nv, string ov) { B(0xE3); U16(3 + 2 * (nv.Length + ov.Length)); B(type); BVar(nv); BVar(ov); }
        public void EnvDb(string nv, string ov) => EnvStr(1, nv, ov);
        public void Done(int status, int cmd, long count, int token) { B(token); U16(status); U16(cmd); I64(count); }
        public void Error(SqlErr e)
        {
            // The state and line number are always 1, whereas SQL Server reports the state of the
            // error and the line where it was raised.
            var t = new TokenWriter(); t.I32(e.Number); t.B(1); t.B(e.Class); t.USVar(e.Message); t.BVar("SQLSERVER"); t.BVar(e.Proc ?? ""); t.I32(1);
            var a = t.ToArray(); B(0xAA); U16(a.Length); Bytes(a);
        }

        public void TypeInfo(Col c)
        {
            switch (c.Type)
            {
                case "tinyint": B(0x26); B(1); break; case "smallint": B(0x26); B(2); break;
                case "int": B(0x26); B(4); break; case "bigint": B(0x26); B(8); break;
                case "bit": B(0x68); B(1); break;
                case "decimal": B(0x6A); B(17); B(c.Prec); B(c.Scale); break;
                case "float": B(0x6D); B(8); break; case "real": B(0x6D); B(4); break;
                case "datetime": B(0x6F); B(8); break;
                case "varbinary": B(0xA5); U16(0xFFFF); break;
                // Any type not listed above is described as nvarchar, whereas SQL Server describes
                // each column with its own type.
                default: B(0xE7); U16(c.Plp ? 0xFFFF : 8000); Bytes(Coll); break;
            }
        }

        public void Value(Col c, object v)
        {
            if (c.Type == "nvarchar" || c.Type == "varbinary")
            {
                byte[] d = v == null ? null : v as byte[] ?? Encoding.Unicode.GetBytes(v.ToString());
                if (c.Type == "varbinary" || c.Plp)
                {
                    if (d == null) { I64(-1); return; }
                    I64(d.Length); if (d.Length > 0) { I32(d.Length); Bytes(d); } I32(0);
                }
                else if (d == null) U16(0xFFFF);
                else { U16(d.Length); Bytes(d); }
                return;
            }
            if (v == null) { B(0); return; }
            switch (c.Type)
            {
                case "tinyint": B(1); B((int)(long)v); break;
                case "smallint": B(2); U16((int)(long)v); break;
                case "int": B(4); I32((int)(long)v); break;
                case "bigint": B(8); I64((long)v); break;
                case "bit": B(1); B((long)v != 0 ? 1 : 0); break;
                case "float": B(8); ms.Write(BitConverter.GetBytes((double)v)); break;
                case "real": B(4); ms.Write(BitConverter.GetBytes((float)(double)v)); break;
                case "datetime":
                    {
                        var d = (DateTime)v; var b = new DateTime(1900, 1, 1);
                        B(8); I32((int)(d.Date - b).TotalDays); I32((int)Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)); break;
                    }
                case "decimal":
                    {
                        var d = (decimal)v; var mag = System.Numerics.BigInteger.Abs(new System.Numerics.BigInteger(d * (decimal)Math.Pow(10, c.Scale)));
                        var bytes = new byte[16]; mag.TryWriteBytes(bytes, out _, true, false);
                        B(17); B(d < 0 ? 0 : 1); Bytes(bytes); break;
                    }
            }
        }

        public void Result(ResultSet rs)
        {
            B(0x81); U16(rs.Cols.Count);
            // Every column is sent with user type 0 and flags that mark it only as nullable,
            // whereas SQL Server sets nullability, identity and the other flags for each column.
            foreach (var c in rs.Cols) { I32(0); U16(1); TypeInfo(c); BVar(c.Name); }
            foreach (var r in rs.Rows) { B(0xD1); for (int i = 0; i < r.Length; i++) Value(rs.Cols[i], r[i]); }
        }

        /// <summary>Serializes the session's output; the last DONE closes the response.</summary>
        public void WriteOutput(List<object> output, bool rpc)
        {
            bool err = false;
            for (int i = 0; i < output.Count; i++)
            {
                switch (output[i])
                {
                    case ResultSet rs: Result(rs); break;
                    case SqlErr e: Error(e); err = true; break;
                    case EnvDb ed: EnvDb(ed.New, ed.Old); break;
                    case int st: B(0x79); I32(st); break;
                    case RetVal rv: B(0xAC); U16(rv.Ordinal); BVar(rv.Name); B(1); I32(0); U16(1); TypeInfo(rv.Col); Value(rv.Col, rv.Value); break;
                    case DoneItem d:
                        int status = (d.Count >= 0 ? 0x10 : 0) | (err ? 2 : 0);
                        Done(status | 1, d.Cmd, Math.Max(0, d.Count), rpc || d.InProc ? 0xFF : 0xFD); err = false; break;
                }
            }
            Done(err ? 2 : 0, 0, 0, rpc ? 0xFE : 0xFD);
        }
    }
}
