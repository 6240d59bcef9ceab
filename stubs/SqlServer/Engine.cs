// Stands in for SQL Server's catalogs and its T-SQL interpreter: one SQLite file per catalog, batches
// and stored procedures run statement by statement, each statement rewritten for SQLite.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer
{
    public class Server
    {
        public readonly string Dir; public readonly List<Session> Sessions = new List<Session>(); int nextSpid = 51;
        public readonly Dictionary<string, Module> Modules = new Dictionary<string, Module>(StringComparer.OrdinalIgnoreCase);
        public readonly DateTime Started = DateTime.Now;
        public Server(string dir)
        {
            Dir = dir; Directory.CreateDirectory(dir);
            if (FindCatalog("master") == null) { using var c = new SqliteConnection("Data Source=" + Path.Combine(dir, "master.db")); c.Open(); }
        }
        public Session NewSession() { lock (this) { var s = new Session(this, nextSpid++); Sessions.Add(s); return s; } }
        public IEnumerable<string> Catalogs() => Directory.GetFiles(Dir, "*.db").Select(f => Path.GetFileNameWithoutExtension(f)).OrderBy(n => n.ToLowerInvariant() == "master" ? "" : n.ToLowerInvariant());
        public string FindCatalog(string name) => Catalogs().FirstOrDefault(c => string.Equals(c, name, StringComparison.OrdinalIgnoreCase));
        public string PathOf(string cat) => Path.Combine(Dir, cat + ".db");
        /// <summary>
        /// Database ids here come from the alphabetical position of the catalog files. Master is 1
        /// and the n-th other catalog is n+4, so creating or removing a catalog renumbers the ones
        /// after it. SQL Server keeps a database's id fixed from its creation.
        /// </summary>
        public object DbId(string name) { var l = Catalogs().ToList(); int i = l.FindIndex(c => string.Equals(c, name, StringComparison.OrdinalIgnoreCase)); return i < 0 ? null : (object)(long)(i == 0 ? 1 : i + 4); }

        public static IEnumerable<string> SplitGo(string text)
        {
            var cur = new System.Text.StringBuilder();
            foreach (var line in text.Replace("\r", "").Split('\n'))
            {
                // A count after GO is matched but ignored, so "GO 3" yields the batch once. sqlcmd
                // and SSMS run the preceding batch that many times.
                if (Regex.IsMatch(line, @"^\s*GO\s*(\d+)?\s*(--.*)?$", RegexOptions.IgnoreCase)) { if (cur.ToString().Trim() != "") yield return cur.ToString(); cur.Clear(); }
                else cur.Append(line).Append('\n');
            }
            if (cur.ToString().Trim() != "") yield return cur.ToString();
        }

        /// <summary>A stored procedure or function, kept in the catalog's table _tsql_modules.</summary>
        public Module GetModule(Session s, string name)
        {
            var key = s.Catalog + "|" + name;
            if (Modules.TryGetValue(key, out var m)) return m;
            using var cmd = s.Conn.CreateCommand();
            cmd.CommandText = "SELECT text FROM main._tsql_modules WHERE name = @n COLLATE NOCASE";
            cmd.Parameters.AddWithValue("@n", name);
            var text = cmd.ExecuteScalar() as string;
            if (text == null) return null;
            m = Module.Parse(text); m.Catalog = s.Catalog; Modules[key] = m; return m;
        }
    }

    public class Param { public string Name, Type; public object Default; public bool Output; }
    public class Module
    {
        public string Name, Kind, Catalog, ReturnType; public List<Param> Params = new List<Param>(); public List<Stmt> Body;
        public static Module Parse(string text)
        {
            var t = Lexer.Lex(text); int p = 1;
            if (t[p].Is("OR")) p += 2;
            var m = new Module { Kind = t[p].Is("FUNCTION") ? "FN" : t[p].Is("VIEW") ? "V" : t[p].Is("TRIGGER") ? "TR" : "P" }; p++;
            var parts = new List<string> { t[p++].S }; while (t[p].Op(".")) { p++; parts.Add(t[p++].S); }
            m.Name = parts.Last();
            if (t[p].Op(";") && t[p + 1].K == K.Num) p += 2;
            bool paren = t[p].Op("("); if (paren) p++;
            while (p < t.Count && t[p].K == K.Var)
            {
                var pr = new Param { Name = t[p++].S }; if (t[p].Is("AS")) p++;
                int st = p++; if (p < t.Count && t[p].Op("(")) { while (!t[p].Op(")")) p++; p++; }
                pr.Type = string.Join("", t.GetRange(st, p - st).Select(x => x.S));
                if (t[p].Is("VARYING")) p++;
                if (t[p].Op("="))
                {
                    p++; bool neg = t[p].Op("-"); if (neg) p++;
                    var d = t[p++]; pr.Default = d.K == K.Num ? (object)(neg ? "-" : "") + d.S : d.Is("NULL") ? null : d.S;
                    if (pr.Default is string ds && d.K == K.Num) pr.Default = Types.ToNum(ds) is double dd && dd == Math.Floor(dd) && !ds.Contains('.') ? (object)(long)dd : Types.ToNum(ds);
                }
                while (t[p].IsAny("OUTPUT", "OUT", "READONLY")) { if (!t[p].Is("READONLY")) pr.Output = true; p++; }
                m.Params.Add(pr); if (t[p].Op(",")) p++;
            }
            if (paren && t[p].Op(")")) p++;
            if (t[p].Is("RETURNS")) { p++; int st = p++; if (t[p].Op("(")) { while (!t[p].Op(")")) p++; p++; } m.ReturnType = string.Join("", t.GetRange(st, p - st).Select(x => x.S)); }
            while (!t[p].Is("AS")) p++;
            p++;
            m.Body = new Parser(t.GetRange(p, t.Count - p)).ParseAll();
            return m;
        }
    }

    public class Var { public string Type; public object Value; }
    public class Frame
    {
        public Dictionary<string, Var> Vars = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
        public bool InProc; public string ProcName; public long RowCount; public SqlErr LastErr;
    }
    class ReturnEx : Exception { public object Value; }
    class LoopEx : Exception { public bool Break; }

    public partial class Session
    {
        public readonly Server Srv; public readonly int Spid;
        public string Login = "", Host = "", App = "", Catalog, InitialCatalog; public int HostPid;
        public SqliteConnection Conn; public List<object> Out = new List<object>();
        public bool NoCount; public long LastIdentity; int depth;
        readonly Dictionary<string, string> attached = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, Session> others = new Dictionary<string, Session>(StringComparer.OrdinalIgnoreCase);
        readonly HashSet<string> udfs = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, Col> DeclCache = new Dictionary<string, Col>(StringComparer.OrdinalIgnoreCase);

        public Session(Server srv, int spid) { Srv = srv; Spid = spid; }

        public void Open(string cat)
        {
            Conn?.Dispose(); attached.Clear(); udfs.Clear(); DeclCache.Clear();
            foreach (var o in others.Values) o.Close(); others.Clear();
            Catalog = cat;
            Conn = new SqliteConnection("Data Source=" + Srv.PathOf(cat) + ";Pooling=False");
            Conn.Open();
            Funcs.Register(Conn, this);
            Run("PRAGMA busy_timeout=5000; CREATE TABLE IF NOT EXISTS main._tsql_modules(name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, text TEXT)");
        }
        public void Close() { Conn?.Dispose(); Conn = null; foreach (var o in others.Values) o.Close(); others.Clear(); Srv.Sessions.Remove(this); }
        public void Reset()
        {
            NoCount = false;
            if (!string.Equals(Catalog, InitialCatalog, StringComparison.OrdinalIgnoreCase)) Open(InitialCatalog);
            else foreach (var n in Query("SELECT name FROM temp.sqlite_master WHERE type='table' AND name LIKE '#%'").Select(r => (string)r[0]).ToList()) Run($"DROP TABLE temp.[{n}]");
        }

        public void Run(string sql) { using var c = Conn.CreateCommand(); c.CommandText = sql; c.ExecuteNonQuery(); }
        public List<object[]> Query(string sql, params object[] ps)
        {
            using var c = Conn.CreateCommand(); c.CommandText = sql;
            for (int i = 0; i < ps.Length; i++) c.Parameters.AddWithValue("@p" + i, ps[i] ?? DBNull.Value);
            using var r = c.ExecuteReader(); var l = new List<object[]>();
            while (r.Read()) { var a = new object[r.FieldCount]; r.GetValues(a); l.Add(a); }
            return l;
        }

        /// <summary>The SQLite schema that reaches a catalog: main for the current one, else an attached file.</summary>
        public string SchemaFor(string cat)
        {
            if (cat == "" || string.Equals(cat, Catalog, StringComparison.OrdinalIgnoreCase)) return "main";
            if (attached.TryGetValue(cat, out var a)) return a;
            var real = Srv.FindCatalog(cat) ?? throw new SqlErr(911, $"Database '{cat}' does not exist. Make sure that the name is entered correctly.");
            a = "[" + real.ToLowerInvariant() + "]";
            using (var c = Conn.CreateCommand()) { c.CommandText = $"ATTACH DATABASE @f AS {a}"; c.Parameters.AddWithValue("@f", Srv.PathOf(real)); c.ExecuteNonQuery(); }
            attached[cat] = a; return a;
        }

        public Session Other(string cat)
        {
            var real = Srv.FindCatalog(cat) ?? throw new SqlErr(911, $"Database '{cat}' does not exist. Make sure that the name is entered correctly.");
            if (string.Equals(real, Catalog, StringComparison.OrdinalIgnoreCase)) return this;
            if (!others.TryGetValue(real, out var o)) { o = new Session(Srv, Spid) { Login = Login, Host = Host, App = App, HostPid = HostPid }; o.Open(real); others[real] = o; }
            o.Out = Out; o.NoCount = NoCount; return o;
        }

        public bool IsUdf(string name)
        {
            if (udfs.Contains(name)) return true;
            var m = Srv.GetModule(this, name);
            if (m == null || m.Kind != "FN") return false;
            Conn.CreateFunction(name, (object[] a) => CallFunction(m, a));
            udfs.Add(name); return true;
        }

        object CallFunction(Module m, object[] args)
        {
            var f = new Frame { InProc = true, ProcName = m.Name };
            for (int i = 0; i < m.Params.Count; i++)
                f.Vars[m.Params[i].Name] = new Var { Type = m.Params[i].Type, Value = Types.Coerce(i < args.Length ? args[i] : m.Params[i].Default, m.Params[i].Type) };
            try { ExecList(m.Body, f); } catch (ReturnEx r) { return r.Value == null ? null : Types.Coerce(r.Value, m.ReturnType); }
            return null;
        }

        public object ObjectId(string name)
        {
            if (name == null) return null;
            var parts = name.Split('.').Select(x => x.Trim('[', ']')).ToArray(); var n = parts.Last();
            string schema = parts.Length >= 3 ? SchemaFor(parts[0]) : n.StartsWith("#") ? "temp" : "main";
            if (Query($"SELECT 1 FROM {schema}.sqlite_master WHERE name = @p0 COLLATE NOCASE UNION ALL SELECT 1 FROM {(schema == "temp" ? "main" : schema)}._tsql_modules WHERE name = @p0 COLLATE NOCASE", n).Count == 0) return null;
            // The id is a hash of the lower-cased last part of the name only. The same name in two
            // catalogs or schemas gives the same id, and different names can collide. SQL Server
            // returns the object's stored id.
            return (long)(n.ToLowerInvariant().Aggregate(17, (h, ch) => h * 31 + ch) & 0x3FFFFFFF);
        }

        // ---------------------------------------------------------------- batches and RPC

        public void RunBatch(string text)
        {
            var f = new Frame();
            try { ExecList(new Parser(Lexer.Lex(text)).ParseAll(), f); }
            catch (ReturnEx) { }
            catch (SqlErr e) { Out.Add(e); }
            catch (SqliteException e) { Out.Add(Map(e)); }
            catch (Exception e) when (e is InvalidOperationException || e is FormatException || e is ArgumentException || e is IndexOutOfRangeException || e is ArgumentOutOfRangeException || e is InvalidCastException || e is NullReferenceException)
            { Out.Add(new SqlErr(102, "Incorrect syntax near '" + Short(text) + "'. " + e.Message)); }
        }
        static string Short(string s) { s = s.Trim(); return s.Length > 40 ? s[..40] : s; }

        public void RunRpc(string proc, List<RpcParam> ps)
        {
            foreach (var p in ps) if (p.Name != "" && !p.Name.StartsWith("@")) p.Name = "@" + p.Name;
            var f = new Frame { InProc = true };
            try
            {
                if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    var decl = ps.Count > 1 ? ParseDecl(Types.ToStr(ps[1].Value)) : new Dictionary<string, string>();
                    foreach (var p in ps.Skip(2)) f.Vars[p.Name.ToLowerInvariant()] = new Var { Type = decl.TryGetValue(p.Name, out var ty) ? ty : p.Type, Value = Types.Coerce(p.Value, decl.TryGetValue(p.Name, out var t2) ? t2 : null) };
                    try { ExecList(new Parser(Lexer.Lex(Types.ToStr(ps[0].Value))).ParseAll(), f); } catch (ReturnEx) { }
                    Out.Add(0);
                    for (int i = 2; i < ps.Count; i++) if (ps[i].Output) Out.Add(new RetVal { Ordinal = i, Name = ps[i].Name, Col = Types.FromDecl(ps[i].Type) ?? new Col { Type = "nvarchar" }, Value = Wire(ps[i].Type, f.Vars[ps[i].Name].Value) });
                    return;
                }
                var args = ps.Select(p => (p.Name == "" ? null : p.Name.ToLowerInvariant(), p.Value, p.Output)).ToList();
                var outs = CallProc(ParseName(Lexer.Lex(proc), 0, out _), args, out int status);
                Out.Add(status);
                for (int i = 0; i < ps.Count; i++) if (ps[i].Output && outs.TryGetValue(ps[i].Name, out var v)) Out.Add(new RetVal { Ordinal = i, Name = ps[i].Name, Col = Types.FromDecl(ps[i].Type) ?? new Col { Type = "nvarchar" }, Value = Wire(ps[i].Type, v) });
            }
            catch (SqlErr e) { Out.Add(e); }
            catch (SqliteException e) { Out.Add(Map(e)); }
        }

        static object Wire(string type, object v) { var c = Types.FromDecl(type) ?? new Col { Type = "nvarchar" }; return Types.Wire(c, v, out var r) ? r : null; }

        static Dictionary<string, string> ParseDecl(string decl)
        {
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            if (decl == null) return d;
            foreach (Match m in Regex.Matches(decl, @"(@\w+)\s+(?:AS\s+)?(\w+(?:\s*\([^)]*\))?)", RegexOptions.IgnoreCase)) d[m.Groups[1].Value] = m.Groups[2].Value;
            return d;
        }

        /// <summary>A name like CAT.dbo.proc: the parts from position p; returns (catalog or "", name).</summary>
        static (string cat, string name) ParseName(List<Tok> t, int p, out int end)
        {
            var parts = new List<string> { t[p++].S };
            while (p < t.Count && t[p].Op(".")) { p++; if (p < t.Count && t[p].Op(".")) { parts.Add(""); continue; } parts.Add(t[p++].S); }
            end = p;
            if (parts.Count > 1 && t.Count > p && t[p].Op(";")) { }
            return (parts.Count >= 3 ? parts[0] : "", parts.Last());
        }

        public Dictionary<string, object> CallProc((string cat, string name) pn, List<(string name, object val, bool output)> args, out int status)
        {
            var s = pn.cat == "" ? this : Other(pn.cat);
            var m = Srv.GetModule(s, pn.name);
            if (m == null && s != this) m = null;
            if (m == null && pn.name.StartsWith("sp_", StringComparison.OrdinalIgnoreCase) && s.Catalog.ToLowerInvariant() != "master") { var ms = s.Other("master"); var mm = Srv.GetModule(ms, pn.name); if (mm != null) { s = ms; m = mm; } }
            if (m == null || m.Kind != "P") throw new SqlErr(2812, $"Could not find stored procedure '{pn.name}'.");
            if (++depth > 32) { depth = 0; throw new SqlErr(217, "Maximum stored procedure nesting level exceeded (limit 32)."); }
            var f = new Frame { InProc = true, ProcName = m.Name };
            int pos = 0;
            // A parameter the caller leaves out takes its declared default, even when none was
            // declared, and no error is raised. SQL Server fails such a call with error 201.
            foreach (var pr in m.Params) f.Vars[pr.Name] = new Var { Type = pr.Type, Value = Types.Coerce(pr.Default, pr.Type) };
            foreach (var a in args)
            {
                Param pr = a.name != null ? m.Params.FirstOrDefault(x => x.Name.Equals(a.name, StringComparison.OrdinalIgnoreCase)) : pos < m.Params.Count ? m.Params[pos] : null;
                pos++;
                // A named argument that matches no parameter is also reported here as 8144, too
                // many arguments. SQL Server reports error 8145 naming the unknown parameter.
                if (pr == null) throw new SqlErr(8144, $"Procedure or function {m.Name} has too many arguments specified.");
                if (!(a.val is DefaultArg)) f.Vars[pr.Name].Value = Types.Coerce(a.val, pr.Type);
            }
            bool nc = s.NoCount; status = 0;
            try { s.ExecList(m.Body, f); }
            catch (ReturnEx r) { status = (int)(Types.ToNum(r.Value) ?? 0); }
            catch (SqlErr e) { e.Proc ??= m.Name; throw; }
            finally { s.NoCount = nc; depth--; }
            return m.Params.Where(x => x.Output).ToDictionary(x => x.Name, x => f.Vars[x.Name].Value, StringComparer.OrdinalIgnoreCase);
        }
        public class DefaultArg { }

        // ---------------------------------------------------------------- statements

        public void ExecList(List<Stmt> l, Frame f) { foreach (var s in l) Exec(s, f); }

        void Exec(Stmt st, Frame f)
        {
            switch (st)
            {
                case BlockStmt b: ExecList(b.Body, f); break;
                case IfStmt i: if (Cond(i.Cond, f)) Exec(i.Then, f); else if (i.Else != null) Exec(i.Else, f); break;
                case WhileStmt w:
                    for (int guard = 0; Cond(w.Cond, f); guard++)
                    {
                        // The million-iteration cap exists only in this stub. SQL Server runs a
                        // WHILE loop until its condition fails.
                        if (guard > 1000000) throw new SqlErr(50000, "WHILE loop did not end.");
                        try { Exec(w.Body, f); } catch (LoopEx e) { if (e.Break) break; }
                    }
                    break;
                case TryStmt t:
                    try { Exec(t.Try, f); }
                    catch (Exception e) when (e is SqlErr || e is SqliteException)
                    { f.LastErr = e as SqlErr ?? Map((SqliteException)e); if (t.Catch != null) Exec(t.Catch, f); }
                    break;
                case SimpleStmt s:
                    try { Simple(s.T, f); }
                    catch (SqliteException e) { throw Map(e); }
                    break;
            }
        }

        bool Cond(List<Tok> c, Frame f)
        {
            var t = new List<Tok> { new Tok(K.Id, "SELECT"), new Tok(K.Id, "CASE"), new Tok(K.Id, "WHEN") };
            t.AddRange(c); t.AddRange(new[] { new Tok(K.Id, "THEN"), new Tok(K.Num, "1"), new Tok(K.Id, "ELSE"), new Tok(K.Num, "0"), new Tok(K.Id, "END") });
            return Types.ToNum(Scalar(t, f)) == 1;
        }

        public object Eval(List<Tok> e, Frame f)
        {
            if (e.Count == 1)
            {
                var x = e[0];
                if (x.K == K.Str) return x.S;
                if (x.K == K.Num) return x.S.Contains('.') || x.S.Contains('e') || x.S.Contains('E') ? double.Parse(x.S, System.Globalization.CultureInfo.InvariantCulture) : (object)long.Parse(x.S);
                if (x.K == K.Var && !x.S.StartsWith("@@")) return GetVar(f, x.S).Value;
                if (x.Is("NULL")) return null;
            }
            var t = new List<Tok> { new Tok(K.Id, "SELECT") }; t.AddRange(e);
            return Scalar(t, f);
        }

        object Scalar(List<Tok> t, Frame f)
        {
            using var cmd = Command(t, f);
            var v = cmd.ExecuteScalar(); return v is DBNull ? null : v;
        }

        public Var GetVar(Frame f, string name)
        {
            if (!f.Vars.TryGetValue(name, out var v)) throw new SqlErr(137, $"Must declare the scalar variable \"{name}\".");
            return v;
        }

        SqliteCommand Command(List<Tok> t, Frame f)
        {
            var rw = new Rewriter(this, f); var sql = rw.Rewrite(t);
            var cmd = Conn.CreateCommand(); cmd.CommandText = sql;
            foreach (var v in rw.UsedVars)
            {
                var val = GetVar(f, v).Value;
                cmd.Parameters.AddWithValue(v, val is decimal d ? (double)d : val ?? DBNull.Value);
            }
            return cmd;
        }

        void Done(Frame f, long count, int cmd) => Out.Add(new DoneItem { Count = NoCount && cmd != 0xC1 ? -1 : NoCount ? -1 : count, Cmd = cmd, InProc = f.InProc });

        static readonly Tok Semi = new Tok(K.Op, ";");

        void Simple(List<Tok> t, Frame f)
        {
            if (t.Count > 0 && t[^1].Op(";")) t = t.GetRange(0, t.Count - 1);
            if (t.Count == 0) return;
            var w = t[0].K == K.Op && t[0].S == "(" ? "SELECT" : t[0].S.ToUpperInvariant();
            switch (w)
            {
                case "SELECT": case "WITH": Select(t, f); return;
                case "INSERT": case "UPDATE": case "DELETE": case "MERGE":
                    {
                        using var cmd = Command(t, f);
                        long n = cmd.ExecuteNonQuery(); f.RowCount = n;
                        if (w == "INSERT") LastIdentity = (long)Query("SELECT last_insert_rowid()")[0][0];
                        Done(f, n, w == "INSERT" ? 0xC3 : w == "UPDATE" ? 0xC5 : 0xC4); return;
                    }
                case "DECLARE":
                    {
                        int p = 1;
                        while (p < t.Count && t[p].K == K.Var)
                        {
                            var name = t[p++].S; if (p < t.Count && t[p].Is("AS")) p++;
                            // Table variables and cursors are refused here, though SQL Server
                            // supports both.
                            if (t[p].Is("TABLE") || t[p].Is("CURSOR")) throw new SqlErr(50000, "DECLARE of a table or cursor is not supported.");
                            int st = p++; if (p < t.Count && t[p].Op("(")) { while (!t[p].Op(")")) p++; p++; }
                            var v = new Var { Type = string.Join("", t.GetRange(st, p - st).Select(x => x.S)) };
                            f.Vars[name] = v;
                            if (p < t.Count && t[p].Op("=")) { p++; int e = Next(t, p); v.Value = Types.Coerce(Eval(t.GetRange(p, e - p), f), v.Type); p = e; }
                            if (p < t.Count && t[p].Op(",")) p++;
                        }
                        return;
                    }
                case "SET":
                    if (t.Count > 1 && t[1].K == K.Var)
                    {
                        var v = GetVar(f, t[1].S); var op = t[2].S; var val = Eval(t.GetRange(3, t.Count - 3), f);
                        if (op == "+=") { val = Types.ToStr(v.Value) != null && val != null ? (v.Value is string || val is string ? Types.ToStr(v.Value) + Types.ToStr(val) : (object)((Types.ToNum(v.Value) ?? 0) + (Types.ToNum(val) ?? 0))) : null; }
                        if (op == "-=") val = (Types.ToNum(v.Value) ?? 0) - (Types.ToNum(val) ?? 0);
                        v.Value = Types.Coerce(val, v.Type); return;
                    }
                    // Only NOCOUNT is honoured. Any other SET option, such as XACT_ABORT or
                    // ANSI_NULLS, is accepted and has no effect.
                    if (t.Count > 2 && t[1].Is("NOCOUNT")) NoCount = t[2].Is("ON");
                    return;
                case "EXEC": case "EXECUTE": ExecProc(t, f); return;
                case "RETURN": throw new ReturnEx { Value = t.Count > 1 ? Eval(t.GetRange(1, t.Count - 1), f) : null };
                case "BREAK": throw new LoopEx { Break = true };
                case "CONTINUE": throw new LoopEx();
                case "USE":
                    {
                        var cat = Srv.FindCatalog(t[1].S) ?? throw new SqlErr(911, $"Database '{t[1].S}' does not exist. Make sure that the name is entered correctly.");
                        var old = Catalog; Open(cat); Out.Add(new EnvDb { Old = old, New = cat }); return;
                    }
                case "RAISERROR":
                    {
                        var args = Args(t, t[1].Op("(") ? 2 : 1);
                        var msg = Eval(args[0], f); int sev = args.Count > 1 ? (int)(Types.ToNum(Eval(args[1], f)) ?? 16) : 16;
                        var text = Types.ToStr(msg) ?? "";
                        // Only %s, %d and %i are substituted, in order of the arguments. There is
                        // no width or precision, and other specifiers such as %u or %x, which SQL
                        // Server's RAISERROR formats, are left as written.
                        for (int i = 3; i < args.Count; i++) { var a = Types.ToStr(Eval(args[i], f)); var m = Regex.Match(text, "%[sdi]"); if (m.Success) text = text[..m.Index] + a + text[(m.Index + 2)..]; }
                        // At severity 10 or below nothing is sent, where SQL Server returns an
                        // informational message. Higher severities are capped at 18 and always
                        // raised as error 50000, even when the message is a number that SQL Server
                        // would look up as a message id.
                        if (sev > 10) throw new SqlErr(50000, text, (byte)Math.Min(sev, 18));
                        return;
                    }
                case "THROW":
                    {
                        if (t.Count == 1) throw f.LastErr ?? new SqlErr(50000, "THROW");
                        var args = Args(t, 1);
                        throw new SqlErr((int)(Types.ToNum(Eval(args[0], f)) ?? 50000), Types.ToStr(Eval(args[1], f)));
                    }
                case "CREATE": case "ALTER": case "DROP": case "TRUNCATE": Ddl(t, f); return;
                // These statements are accepted and do nothing. PRINT sends no message, and BEGIN
                // TRAN, COMMIT and ROLLBACK start or end no transaction, so a ROLLBACK undoes no
                // change, unlike in SQL Server.
                case "PRINT": case "BEGIN": case "COMMIT": case "ROLLBACK": case "SAVE": case "GRANT": case "DENY": case "REVOKE": case "DBCC": case "CHECKPOINT": case "GOTO": return;
                default: throw new SqlErr(102, $"Incorrect syntax near '{t[0].S}'.");
            }
        }

        /// <summary>End of one comma-separated item from p at paren depth 0.</summary>
        static int Next(List<Tok> t, int p)
        {
            int d = 0, cs = 0;
            for (; p < t.Count; p++)
            {
                if (t[p].Op("(")) d++; else if (t[p].Op(")")) d--;
                else if (t[p].Is("CASE")) cs++; else if (t[p].Is("END")) cs--;
                else if (d == 0 && cs == 0 && t[p].Op(",")) break;
            }
            return p;
        }
        static List<List<Tok>> Args(List<Tok> t, int p)
        {
            var l = new List<List<Tok>>(); int end = t.Count; if (t[p - 1].Op("(")) end = Rewriter.Match(t, p - 1);
            while (p < end) { int e = Math.Min(Next(t, p), end); l.Add(t.GetRange(p, e - p)); p = e + 1; }
            return l;
        }

        void ExecProc(List<Tok> t, Frame f)
        {
            int p = 1; string retVar = null;
            if (t.Count > 2 && t[1].K == K.Var && t[2].Op("=")) { retVar = t[1].S; p = 3; }
            if (t[p].Op("("))
            {   // EXEC ('dynamic sql')
                var text = Types.ToStr(Eval(t.GetRange(p + 1, Rewriter.Match(t, p) - p - 1), f));
                var inner = new Frame { InProc = f.InProc };
                try { ExecList(new Parser(Lexer.Lex(text)).ParseAll(), inner); } catch (ReturnEx) { }
                return;
            }
            var pn = t[p].K == K.Var ? ("", Types.ToStr(GetVar(f, t[p].S).Value)) : ParseName(t, p, out p);
            if (t[p - 1].K == K.Var) p++;
            if (p < t.Count && t[p].Op(";") && p + 1 < t.Count && t[p + 1].K == K.Num) p += 2;
            var args = new List<(string, object, bool)>(); var outMap = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var raw = p < t.Count ? Args(t, p) : new List<List<Tok>>();
            int idx = 0;
            foreach (var a0 in raw)
            {
                var a = a0; string name = null; bool output = false;
                if (a.Count > 2 && a[0].K == K.Var && a[1].Op("=")) { name = a[0].S; a = a.GetRange(2, a.Count - 2); }
                if (a.Count > 1 && a[^1].IsAny("OUTPUT", "OUT")) { output = true; a = a.GetRange(0, a.Count - 1); }
                object val = a.Count == 1 && a[0].Is("DEFAULT") ? new DefaultArg() : a.Count == 1 && a[0].K == K.Id && !a[0].Is("NULL") ? a[0].S : Eval(a, f);
                if (output && a.Count == 1 && a[0].K == K.Var) outMap[name ?? "#" + idx] = a[0].S;
                args.Add((name, val, output)); idx++;
            }
            if (pn.Item2.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var inner = new Frame { InProc = true };
                var decl = args.Count > 1 ? ParseDecl(Types.ToStr(args[1].Item2)) : new Dictionary<string, string>();
                int i = 0;
                foreach (var kv in decl) { var a = args.Skip(2).FirstOrDefault(x => x.Item1 != null && x.Item1.Equals(kv.Key, StringComparison.OrdinalIgnoreCase)); if (a.Item1 == null && i + 2 < args.Count && args[i + 2].Item1 == null) a = args[i + 2]; inner.Vars[kv.Key.ToLowerInvariant()] = new Var { Type = kv.Value, Value = Types.Coerce(a.Item2 is DefaultArg ? null : a.Item2, kv.Value) }; i++; }
                try { ExecList(new Parser(Lexer.Lex(Types.ToStr(args[0].Item2))).ParseAll(), inner); } catch (ReturnEx) { }
                return;
            }
            var outs = CallProc(pn, args, out int status);
            Out.Add(status);
            if (retVar != null) GetVar(f, retVar).Value = (long)status;
            var m = Srv.GetModule(pn.Item1 == "" ? this : Other(pn.Item1), pn.Item2);
            idx = 0;
            foreach (var a in args)
            {
                var key = a.Item1 ?? (m != null && idx < m.Params.Count ? m.Params[idx].Name : null);
                if (key != null && outMap.TryGetValue(a.Item1 ?? "#" + idx, out var target) && outs.TryGetValue(key, out var ov)) { var v = GetVar(f, target); v.Value = Types.Coerce(ov, v.Type); }
                idx++;
            }
        }

        void Select(List<Tok> t, Frame f)
        {
            // SELECT @v = expr, ... assigns instead of returning rows
            if (t[0].Is("SELECT") && t.Count > 2 && t[1].K == K.Var && t[2].Op("="))
            {
                var vars = new List<string>(); var nt = new List<Tok> { t[0] }; int p = 1;
                while (p < t.Count && t[p].K == K.Var && t[p + 1].Op("="))
                {
                    vars.Add(t[p].S); int e = Next(t, p + 2);
                    int fromAt = Rewriter.FindTop(t, p + 2, e, "FROM", "WHERE", "ORDER", "GROUP", "UNION"); if (fromAt >= 0) e = fromAt;
                    nt.AddRange(t.GetRange(p + 2, e - p - 2)); p = e;
                    if (p < t.Count && t[p].Op(",")) { nt.Add(t[p]); p++; } else break;
                }
                nt.AddRange(t.GetRange(p, t.Count - p));
                using var cmd = Command(nt, f); using var r = cmd.ExecuteReader(); long n = 0;
                while (r.Read()) { n++; for (int i = 0; i < vars.Count; i++) { var v = GetVar(f, vars[i]); v.Value = Types.Coerce(r.IsDBNull(i) ? null : r.GetValue(i), v.Type); } }
                f.RowCount = n; return;
            }
            // SELECT ... INTO table FROM ...
            int into = t[0].Is("SELECT") ? Rewriter.FindTop(t, 1, t.Count, "INTO") : -1;
            if (into > 0)
            {
                var name = t[into + 1]; var nt = new List<Tok> { new Tok(K.Id, "CREATE") };
                int after = into + 2; while (after < t.Count && t[after].Op(".")) after += 2;
                if (name.S.StartsWith("#")) nt.Add(new Tok(K.Id, "TEMP"));
                nt.Add(new Tok(K.Id, "TABLE")); nt.AddRange(t.GetRange(into + 1, after - into - 1)); nt.Add(new Tok(K.Id, "AS"));
                nt.AddRange(t.GetRange(0, into)); nt.AddRange(t.GetRange(after, t.Count - after));
                using var c2 = Command(nt, f); c2.ExecuteNonQuery();
                var cnt = Query($"SELECT count(*) FROM {(name.S.StartsWith("#") ? "temp." : "")}[{name.S}]")[0][0];
                f.RowCount = (long)cnt; Done(f, (long)cnt, 0xC3); return;
            }
            using var cmd2 = Command(t, f);
            using var rd = cmd2.ExecuteReader();
            if (rd.FieldCount == 0) { Done(f, rd.RecordsAffected, 0xC3); return; }
            var rs = Read(rd);
            f.RowCount = rs.Rows.Count; Out.Add(rs); Done(f, rs.Rows.Count, 0xC1);
        }

        ResultSet Read(SqliteDataReader rd)
        {
            var rs = new ResultSet(); int n = rd.FieldCount;
            var decl = new Col[n];
            var schema = rd.GetSchemaTable();
            for (int i = 0; i < n; i++)
            {
                var row = schema.Rows[i];
                string cat = row["BaseCatalogName"] as string, tbl = row["BaseTableName"] as string, col = row["BaseColumnName"] as string;
                if (!string.IsNullOrEmpty(tbl) && !string.IsNullOrEmpty(col)) decl[i] = DeclOf(cat, tbl, col);
            }
            while (rd.Read()) { var a = new object[n]; rd.GetValues(a); for (int i = 0; i < n; i++) if (a[i] is DBNull) a[i] = null; rs.Rows.Add(a); }
            for (int i = 0; i < n; i++)
            {
                var c = decl[i] != null ? new Col { Type = decl[i].Type, Prec = decl[i].Prec, Scale = decl[i].Scale } : Types.Infer(rs.Rows.Select(r => r[i]));
                c.Name = rd.GetName(i);
                if (decl[i] == null && (c.Name.Contains('(') || c.Name.Contains(" + ") || c.Name.Contains('\''))) c.Name = "";
                var conv = new object[rs.Rows.Count]; bool ok = true;
                for (int j = 0; j < rs.Rows.Count && ok; j++) ok = Types.Wire(c, rs.Rows[j][i], out conv[j]);
                if (!ok) { c = new Col { Name = c.Name, Type = rs.Rows.All(r => r[i] == null || r[i] is byte[]) ? "varbinary" : "nvarchar" }; for (int j = 0; j < rs.Rows.Count; j++) Types.Wire(c, rs.Rows[j][i], out conv[j]); }
                if (c.Type == "int" || c.Type == "smallint" || c.Type == "tinyint") for (int j = 0; j < rs.Rows.Count; j++) Types.Wire(c, rs.Rows[j][i], out _);
                for (int j = 0; j < rs.Rows.Count; j++) rs.Rows[j][i] = conv[j];
                rs.Cols.Add(c);
            }
            return rs;
        }

        Col DeclOf(string schema, string tbl, string col)
        {
            var key = schema + "." + tbl + "." + col;
            if (DeclCache.TryGetValue(key, out var c)) return c;
            foreach (var r in Query($"SELECT name, type FROM pragma_table_info(@p0, @p1)", tbl, string.IsNullOrEmpty(schema) ? "main" : schema))
                DeclCache[schema + "." + tbl + "." + (string)r[0]] = Types.FromDecl((string)r[1]);
            DeclCache.TryGetValue(key, out c); return c;
        }

        public static SqlErr Map(SqliteException e)
        {
            var m = e.Message; var i = m.IndexOf("'"); var msg = i >= 0 && m.StartsWith("SQLite Error") ? m[(i + 1)..].TrimEnd('.', '\'') : m;
            string Arg(string after) { var k = msg.IndexOf(after); return k < 0 ? "" : msg[(k + after.Length)..].Trim().Trim('"', '[', ']'); }
            if (e.SqliteExtendedErrorCode == 1555 || e.SqliteExtendedErrorCode == 2067)
            {
                var cols = Arg("failed:"); var tb = cols.Split('.')[0];
                // The constraint name is made up as PK_ plus the table name, and UNIQUE violations
                // get this same 2627 text. SQL Server names the actual constraint and reports a
                // unique index violation as error 2601.
                return new SqlErr(2627, $"Violation of PRIMARY KEY constraint 'PK_{tb}'. Cannot insert duplicate key in object 'dbo.{tb}'. ({cols})", 14);
            }
            if (e.SqliteExtendedErrorCode == 1299) return new SqlErr(515, $"Cannot insert the value NULL into column '{Arg("failed:")}'; column does not allow nulls. INSERT fails.");
            if (msg.Contains("no such table:")) return new SqlErr(208, $"Invalid object name '{Arg("no such table:").Replace("main.", "")}'.");
            if (msg.Contains("no such column:")) return new SqlErr(207, $"Invalid column name '{Arg("no such column:")}'.");
            if (msg.Contains("no such function:")) return new SqlErr(195, $"'{Arg("no such function:")}' is not a recognized built-in function name.");
            if (msg.Contains("already exists")) return new SqlErr(2714, $"There is already an object named '{Regex.Match(msg, @"(\S+) already exists").Groups[1].Value.Trim('"', '[', ']')}' in the database.");
            if (msg.Contains("syntax error") || msg.Contains("incomplete input")) { var near = Regex.Match(msg, "near \"([^\"]*)\""); return new SqlErr(102, $"Incorrect syntax near '{(near.Success ? near.Groups[1].Value : "")}'. ({msg})", 15); }
            return new SqlErr(50000, msg);
        }
    }

    public class EnvDb { public string Old, New; }
}
