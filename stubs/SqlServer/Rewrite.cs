// Stands in for SQL Server's query language: rewrites one T-SQL statement into SQLite SQL
// (names and catalogs, TOP, string +, CONVERT/CAST, date functions, UPDATE/DELETE ... FROM, joins),
// and runs the DDL (CREATE TABLE/INDEX/VIEW/PROCEDURE/FUNCTION/DATABASE, ALTER, DROP).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServer
{
    public class Rewriter
    {
        readonly Session s; readonly Frame f;
        public readonly HashSet<string> UsedVars = new HashSet<string>();
        public Rewriter(Session s, Frame f) { this.s = s; this.f = f; }

        static readonly HashSet<string> KW = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT","FROM","WHERE","AND","OR","NOT","IN","IS","LIKE","BETWEEN","AS","ON","JOIN","INNER","LEFT","RIGHT","FULL","OUTER","CROSS","GROUP","ORDER","BY",
          "HAVING","UNION","ALL","DISTINCT","INTO","VALUES","SET","UPDATE","DELETE","INSERT","WHEN","THEN","ELSE","END","ASC","DESC","EXISTS","LIMIT","WITH","OVER",
          "PARTITION","ESCAPE","EXCEPT","INTERSECT","OFFSET","ROWS","RANGE","UNBOUNDED","PRECEDING","FOLLOWING","CURRENT","ROW","CREATE","TABLE","TEMP","VIEW",
          "NULL","CASE","DEFAULT","PRIMARY","KEY","UNIQUE","INDEX","IF","REFERENCES","CONSTRAINT","COLLATE","FETCH","NEXT","ONLY","ANY","SOME" };
        static readonly HashSet<string> SysViews = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "sysprocesses","sysdatabases","databases","objects","sysobjects","tables","procedures","TABLES","COLUMNS","columns","syscolumns" };

        public static int Match(List<Tok> t, int open)
        {
            int d = 0;
            for (int i = open; i < t.Count; i++) { if (t[i].Op("(")) d++; else if (t[i].Op(")") && --d == 0) return i; }
            return t.Count;
        }
        /// <summary>First of the words at paren depth 0 in [a,b), or -1.</summary>
        public static int FindTop(List<Tok> t, int a, int b, params string[] w)
        {
            for (int i = a; i < b && i < t.Count; i++) { if (t[i].Op("(")) { i = Match(t, i); continue; } if (t[i].IsAny(w)) return i; }
            return -1;
        }

        public string Rewrite(List<Tok> t)
        {
            t = Names(t);
            t = Prepass(t);
            t = Statement(t);
            return Emit(t, 0, t.Count);
        }

        // ------------------------------------------------------------------ names

        string Q(string n) => "[" + n + "]";
        List<Tok> Names(List<Tok> t)
        {
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                if ((x.K == K.Id || x.K == K.QId) && !(x.K == K.Id && KW.Contains(x.S)) && i + 1 < t.Count && t[i + 1].Op("."))
                {
                    var parts = new List<string> { x.S }; int j = i + 1;
                    while (j < t.Count && t[j].Op("."))
                    {
                        if (j + 1 < t.Count && t[j + 1].Op(".")) { parts.Add(""); j++; continue; }
                        if (j + 1 < t.Count && (t[j + 1].K == K.Id || t[j + 1].K == K.QId || t[j + 1].Op("*"))) { parts.Add(t[j + 1].S); j += 2; } else break;
                    }
                    i = j - 1;
                    bool call = j < t.Count && t[j].Op("(");
                    if (call) { o.Add(new Tok(K.Id, parts.Last())); continue; }
                    o.Add(new Tok(K.Raw, MapName(parts)));
                    continue;
                }
                if (x.IsName && SysViews.Contains(x.S) && x.S.StartsWith("sys", StringComparison.OrdinalIgnoreCase) && i > 0 && t[i - 1].IsAny("FROM", "JOIN"))
                { o.Add(new Tok(K.Raw, SysView(x.S))); continue; }
                o.Add(x);
            }
            return o;
        }

        string Part(string p) => p == "*" ? "*" : Q(p);
        string MapName(List<string> p)
        {
            bool Eq(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
            switch (p.Count)
            {
                case 2:
                    if (Eq(p[0], "dbo")) return Part(p[1]);
                    if (Eq(p[0], "sys") || Eq(p[0], "INFORMATION_SCHEMA")) return SysView(p[1]);
                    return Part(p[0]) + "." + Part(p[1]);
                case 3:
                    if (Eq(p[0], "dbo")) return Part(p[1]) + "." + Part(p[2]);
                    if (Eq(p[1], "sys") || Eq(p[1], "INFORMATION_SCHEMA") || SysViews.Contains(p[2]) && p[2].StartsWith("sys", StringComparison.OrdinalIgnoreCase)) return SysView(p[2]);
                    if (Eq(p[1], "dbo") || p[1] == "") return s.SchemaFor(p[0]) + "." + Part(p[2]);
                    return Part(p[0]) + "." + Part(p[1]) + "." + Part(p[2]);
                default:
                    return s.SchemaFor(p[0]) + "." + Part(p[p.Count - 2]) + "." + Part(p[p.Count - 1]);
            }
        }

        string SysView(string name)
        {
            var n = name.ToLowerInvariant(); var tn = "sys_" + n;
            s.Run($"DROP TABLE IF EXISTS temp.[{tn}]");
            var now = Types.Iso(DateTime.Now);
            var cats = s.Srv.Catalogs().ToList();
            void Fill(string cols, IEnumerable<object[]> rows)
            {
                s.Run($"CREATE TEMP TABLE [{tn}]({cols})");
                foreach (var r in rows)
                {
                    using var c = s.Conn.CreateCommand();
                    c.CommandText = $"INSERT INTO temp.[{tn}] VALUES ({string.Join(",", r.Select((_, i) => "@p" + i))})";
                    for (int i = 0; i < r.Length; i++) c.Parameters.AddWithValue("@p" + i, r[i] ?? DBNull.Value);
                    c.ExecuteNonQuery();
                }
            }
            var tables = s.Query("SELECT name, type FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\\_tsql%' ESCAPE '\\'").Select(r => ((string)r[0], (string)r[1])).ToList();
            switch (n)
            {
                case "sysprocesses":
                    // In this stub, blocked, kpid and cmd-related fields are fixed values and
                    // login_time and last_batch are the time of the query, unlike SQL Server,
                    // whose sysprocesses reports each session's real login time, blocking and
                    // activity.
                    Fill("spid smallint, kpid smallint, blocked smallint, dbid smallint, uid smallint, login_time datetime, last_batch datetime, status nchar(30) COLLATE TSQL, hostname nchar(128) COLLATE TSQL, program_name nchar(128) COLLATE TSQL, hostprocess nchar(10) COLLATE TSQL, cmd nchar(16) COLLATE TSQL, nt_username nchar(128) COLLATE TSQL, loginame nchar(128) COLLATE TSQL",
                        s.Srv.Sessions.Where(x => x.Spid > 0).Select(x => new object[] { (long)x.Spid, 0L, 0L, s.Srv.DbId(x.Catalog), 1L, now, now, x == s ? "runnable" : "sleeping", x.Host, x.App, x.HostPid.ToString(), x == s ? "SELECT" : "AWAITING COMMAND", "", x.Login }));
                    break;
                case "sysdatabases": case "databases":
                    Fill("name nvarchar(128) COLLATE TSQL, dbid smallint, database_id int, crdate datetime, create_date datetime, state int, filename nvarchar(260)",
                        cats.Select(c => new object[] { c, s.Srv.DbId(c), s.Srv.DbId(c), now, now, 0L, s.Srv.PathOf(c) }));
                    break;
                case "objects": case "sysobjects": case "tables": case "procedures":
                    {
                        var mods = s.Query("SELECT name, type FROM main._tsql_modules").Select(r => ((string)r[0], (string)r[1]));
                        var all = tables.Select(x => (x.Item1, x.Item2 == "view" ? "V" : "U")).Concat(mods)
                            .Where(x => n == "tables" ? x.Item2 == "U" : n == "procedures" ? x.Item2 == "P" : true);
                        Fill("name nvarchar(128) COLLATE TSQL, object_id int, id int, type char(2) COLLATE TSQL, xtype char(2) COLLATE TSQL, schema_id int, uid int",
                            all.Select(x => new object[] { x.Item1, s.ObjectId(x.Item1), s.ObjectId(x.Item1), x.Item2, x.Item2, 1L, 1L }));
                        break;
                    }
                case "columns": case "syscolumns":
                    {
                        var rows = new List<object[]>();
                        foreach (var tb in tables)
                            foreach (var r in s.Query("SELECT name, type, cid FROM pragma_table_info(@p0)", tb.Item1))
                                rows.Add(new object[] { s.Catalog, "dbo", tb.Item1, r[0], ((string)r[1]).Split('(')[0].ToLowerInvariant(), (long)r[2] + 1, s.ObjectId(tb.Item1), r[0] });
                        Fill("TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128) COLLATE TSQL, COLUMN_NAME nvarchar(128) COLLATE TSQL, DATA_TYPE nvarchar(128), ORDINAL_POSITION int, object_id int, name nvarchar(128) COLLATE TSQL", rows);
                        break;
                    }
                default: // INFORMATION_SCHEMA.TABLES
                    Fill("TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128) COLLATE TSQL, TABLE_TYPE nvarchar(20)",
                        tables.Select(x => new object[] { s.Catalog, "dbo", x.Item1, x.Item2 == "view" ? "VIEW" : "BASE TABLE" }));
                    break;
            }
            return $"temp.[{tn}]";
        }

        // ------------------------------------------------------------------ token-level passes per paren level

        List<Tok> Prepass(List<Tok> t)
        {
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Op("("))
                {
                    // Table hints such as NOLOCK, UPDLOCK or TABLOCK are removed, together with a
                    // WITH just before them, so they have no effect here, unlike SQL Server, which
                    // applies the locking they ask for.
                    int j = Match(t, i);
                    var inner = t.GetRange(i + 1, Math.Max(0, Math.Min(j, t.Count) - i - 1));
                    // table hints: WITH (NOLOCK), (NOLOCK)
                    if (inner.Count > 0 && inner.All(x => x.Op(",") || x.IsAny("NOLOCK", "ROWLOCK", "UPDLOCK", "READPAST", "HOLDLOCK", "READUNCOMMITTED", "TABLOCK", "TABLOCKX", "PAGLOCK", "XLOCK", "NOWAIT")))
                    { if (o.Count > 0 && o[^1].Is("WITH")) o.RemoveAt(o.Count - 1); i = j; continue; }
                    o.Add(t[i]); o.AddRange(Prepass(inner)); if (j < t.Count) o.Add(t[j]); i = j; continue;
                }
                o.Add(t[i]);
            }
            Top(o); Aliases(o); NestedJoins(o);
            return o;
        }

        void Top(List<Tok> t)
        {
            List<Tok> limit = null;
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Op("(")) { i = Match(t, i); continue; }
                if (!t[i].IsAny("SELECT", "UPDATE", "DELETE", "INSERT")) continue;
                int k = i + 1; if (k < t.Count && t[k].IsAny("DISTINCT", "ALL")) k++;
                if (k >= t.Count || !t[k].Is("TOP")) continue;
                int e = k + 1; if (t[e].Op("(")) e = Match(t, e) + 1; else e++;
                var arg = t.GetRange(k + 1, e - k - 1);
                // PERCENT and WITH TIES are dropped and the TOP argument becomes a plain row
                // LIMIT, so TOP 10 PERCENT gives at most 10 rows and tied rows past the limit are
                // cut, unlike SQL Server; TOP after UPDATE, DELETE or INSERT is removed with no
                // limit put in its place, so every matching row is affected.
                if (e < t.Count && t[e].Is("PERCENT")) e++;
                if (e + 1 < t.Count && t[e].Is("WITH") && t[e + 1].Is("TIES")) e += 2;
                t.RemoveRange(k, e - k);
                if (t[i].Is("SELECT")) limit = arg;
            }
            if (limit != null) { t.Add(new Tok(K.Id, "LIMIT")); t.AddRange(limit); }
        }

        /// <summary>SELECT alias = expr becomes expr AS alias.</summary>
        void Aliases(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Op("(")) { i = Match(t, i); continue; }
                if (!t[i].Is("SELECT")) continue;
                int p = i + 1; if (p < t.Count && t[p].IsAny("DISTINCT", "ALL")) p++;
                while (p < t.Count)
                {
                    int end = p, cs = 0;
                    for (; end < t.Count; end++)
                    {
                        if (t[end].Op("(")) { end = Match(t, end); continue; }
                        if (t[end].Is("CASE")) cs++; else if (t[end].Is("END")) cs--;
                        else if (cs == 0 && (t[end].Op(",") || t[end].IsAny("FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "LIMIT") || t[end].Op(";"))) break;
                    }
                    if (end - p > 2 && (t[p].K == K.Id && !KW.Contains(t[p].S) || t[p].K == K.QId || t[p].K == K.Str) && t[p + 1].Op("="))
                    {
                        var alias = t[p]; t.RemoveRange(p, 2); end -= 2;
                        t.Insert(end, new Tok(K.Id, "AS")); t.Insert(end + 1, alias.K == K.Str ? new Tok(K.QId, alias.S) : alias); end += 2;
                    }
                    if (end < t.Count && t[end].Op(",")) p = end + 1; else break;
                }
            }
        }

        /// <summary>A JOIN b JOIN c ON x ON y becomes A JOIN (b JOIN c ON x) ON y.</summary>
        void NestedJoins(List<Tok> t)
        {
            var stack = new Stack<int>(); var wraps = new List<(int a, int b)>();
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Op("(")) { i = Match(t, i); continue; }
                if (t[i].Is("JOIN") && !(i > 0 && t[i - 1].Is("CROSS"))) stack.Push(i);
                else if (t[i].Is("ON") && stack.Count > 0)
                {
                    int j = stack.Pop();
                    if (FindTop(t, j + 1, i, "JOIN") >= 0) wraps.Add((j + 1, i));
                }
                else if (t[i].IsAny("WHERE", "GROUP", "ORDER", "UNION", "SET")) stack.Clear();
            }
            foreach (var (a, b) in wraps.OrderByDescending(w => w.b)) { t.Insert(b, new Tok(K.Op, ")")); }
            foreach (var (a, b) in wraps.OrderByDescending(w => w.a)) { t.Insert(a, new Tok(K.Op, "(")); }
        }

        // ------------------------------------------------------------------ statement shapes

        List<Tok> Statement(List<Tok> t)
        {
            if (t[0].Is("INSERT") && t.Count > 1 && !t[1].Is("INTO")) t.Insert(1, new Tok(K.Id, "INTO"));
            if (t[0].Is("DELETE"))
            {
                if (t.Count > 1 && !t[1].Is("FROM")) t.Insert(1, new Tok(K.Id, "FROM"));
                int from2 = FindTop(t, 3, t.Count, "FROM");
                if (from2 > 0) // DELETE FROM x FROM y ... 
                    return ByRowid(t, new List<Tok> { new Tok(K.Id, "DELETE"), new Tok(K.Id, "FROM") }, t[2], from2, new List<Tok>());
            }
            if (t[0].Is("UPDATE"))
            {
                int set = FindTop(t, 1, t.Count, "SET"); if (set < 0) return t;
                // SET a.col = ... : drop the qualifier
                int from = FindTop(t, set, t.Count, "FROM"), where = FindTop(t, set, t.Count, "WHERE");
                int setEnd = from > 0 ? from : where > 0 ? where : t.Count;
                for (int p = set + 1; p < setEnd;)
                {
                    if (t[p].K == K.Raw && p + 1 < setEnd && t[p + 1].Op("=")) { var parts = t[p].S.Split("].["); t[p] = new Tok(K.QId, parts.Last().Trim('[', ']')); }
                    p = Math.Min(NextItem(t, p, setEnd) + 1, setEnd);
                }
                if (from > 0) return ByRowid(t, t.GetRange(0, from), t[1], from, null);
            }
            return t;
        }

        static int NextItem(List<Tok> t, int p, int end)
        {
            int cs = 0;
            for (; p < end; p++) { if (t[p].Op("(")) { p = Match(t, p); continue; } if (t[p].Is("CASE")) cs++; else if (t[p].Is("END")) cs--; else if (cs == 0 && t[p].Op(",")) break; }
            return p;
        }

        /// <summary>UPDATE/DELETE target ... FROM joins WHERE w, where the target is one of the joined tables:
        /// the rows are chosen by rowid through a SELECT over the joins.</summary>
        List<Tok> ByRowid(List<Tok> t, List<Tok> head, Tok target, int from, List<Tok> _)
        {
            int i = FindRef(t, from + 1, target);
            if (i < 0) return t; // target not joined: SQLite's UPDATE ... FROM does it
            var table = t[i]; bool aliased = !string.Equals(table.S, target.S, StringComparison.OrdinalIgnoreCase) || table.K != target.K;
            string refName = aliased ? target.ToString() : table.ToString();
            if (target.K == K.Id) refName = "[" + target.S + "]";
            if (table.K == K.Id) table = new Tok(K.QId, table.S);
            var o = new List<Tok>(); o.AddRange(head);
            if (head[0].Is("UPDATE")) o[1] = table; else o.Add(table);
            o.Add(new Tok(K.Id, "WHERE")); o.Add(new Tok(K.Id, "rowid")); o.Add(new Tok(K.Id, "IN")); o.Add(new Tok(K.Op, "("));
            o.Add(new Tok(K.Id, "SELECT")); o.Add(new Tok(K.Raw, refName + ".rowid"));
            o.AddRange(t.GetRange(from, t.Count - from)); o.Add(new Tok(K.Op, ")"));
            return o;
        }

        /// <summary>Position of the table that the name refers to in a FROM clause (by name or by alias).</summary>
        static int FindRef(List<Tok> t, int a, Tok name)
        {
            bool Same(Tok x) => x.IsName && string.Equals(x.S.Trim('[', ']'), name.S.Trim('[', ']'), StringComparison.OrdinalIgnoreCase);
            for (int i = a; i < t.Count; i++)
            {
                if (t[i].Op("(")) { i = Match(t, i); continue; }
                if (t[i].IsAny("WHERE", "GROUP", "ORDER")) break;
                if (!t[i].IsName || KW.Contains(t[i].S) && t[i].K == K.Id) continue;
                bool tablePos = t[i - 1].IsAny("FROM", "JOIN") || t[i - 1].Op(",") || t[i - 1].Op("(");
                if (!tablePos) continue;
                if (Same(t[i])) return i;
                int k = i + 1; if (k < t.Count && t[k].Is("AS")) k++;
                if (k < t.Count && Same(t[k]) && !(t[k].K == K.Id && KW.Contains(t[k].S))) return i;
            }
            return -1;
        }

        // ------------------------------------------------------------------ expressions

        bool Operand(Tok x) => x.K == K.Str || x.K == K.Num || x.K == K.Var || x.K == K.Hex || x.K == K.QId || x.K == K.Raw || x.Op("(")
            || (x.K == K.Id && (!KW.Contains(x.S) || x.IsAny("NULL", "CASE", "LEFT", "RIGHT", "CURRENT")));

        public string Emit(List<Tok> t, int a, int b)
        {
            var sb = new StringBuilder(); int i = a;
            while (i < b)
            {
                var x = t[i];
                if (Operand(x) || ((x.Op("-") || x.Op("+") || x.Op("~")) && i + 1 < b))
                {
                    if (x.IsAny("LEFT", "RIGHT") && !(i + 1 < b && t[i + 1].Op("("))) { sb.Append(x.S).Append(' '); i++; continue; }
                    if (x.Is("CURRENT") && !(i + 1 < b && t[i + 1].Is("_TIMESTAMP")) && !x.Is("CURRENT_TIMESTAMP")) { sb.Append(x.S).Append(' '); i++; continue; }
                    sb.Append(Add(t, ref i, b)).Append(' '); continue;
                }
                sb.Append(x.S switch { "!=" => "<>", "!<" => ">=", "!>" => "<=", _ => x.K == K.Id ? x.S.ToUpperInvariant() : x.ToString() }).Append(' ');
                i++;
            }
            return sb.ToString().TrimEnd();
        }

        string Add(List<Tok> t, ref int i, int b)
        {
            string acc = Mul(t, ref i, b);
            while (i < b && (t[i].Op("+") || t[i].Op("-")) && i + 1 < b)
            {
                bool plus = t[i].Op("+"); i++;
                var r = Mul(t, ref i, b);
                acc = plus ? $"tsql_add({acc}, {r})" : $"({acc} - {r})";
            }
            return acc;
        }

        string Mul(List<Tok> t, ref int i, int b)
        {
            string pre = "";
            while (i < b && (t[i].Op("-") || t[i].Op("+") || t[i].Op("~"))) { pre += t[i].S; i++; }
            var acc = pre + Atom(t, ref i, b);
            while (i < b && (t[i].Op("*") || t[i].Op("/") || t[i].Op("%") || t[i].Op("&") || t[i].Op("|") || t[i].Op("^")) && i + 1 < b && !t[i + 1].Is("FROM"))
            {
                var op = t[i].S; i++;
                string p2 = ""; while (i < b && (t[i].Op("-") || t[i].Op("+"))) { p2 += t[i].S; i++; }
                acc = op == "^" ? $"(({acc}) | ({p2}{Atom(t, ref i, b)})) - (({acc}) & ({p2}{Atom(t, ref i, b)}))" : acc + " " + op + " " + p2 + Atom(t, ref i, b);
            }
            if (i + 1 < b && t[i].Is("COLLATE")) i += 2;
            return acc;
        }

        List<(int a, int b)> Split(List<Tok> t, int a, int b)
        {
            var l = new List<(int, int)>(); int p = a;
            while (p < b) { int e = Math.Min(NextItem(t, p, b), b); l.Add((p, e)); p = e + 1; }
            return l;
        }

        string Atom(List<Tok> t, ref int i, int b)
        {
            if (i >= b) return "";
            var x = t[i];
            if (x.Op("(")) { int j = Math.Min(Match(t, i), b); var r = "(" + Emit(t, i + 1, j) + ")"; i = j + 1; return r; }
            if (x.Is("CASE"))
            {
                int d = 0, j = i;
                for (; j < b; j++) { if (t[j].Op("(")) { j = Match(t, j); continue; } if (t[j].Is("CASE")) d++; else if (t[j].Is("END") && --d == 0) break; }
                var r = "CASE " + Emit(t, i + 1, j) + " END"; i = j + 1; return r;
            }
            i++;
            switch (x.K)
            {
                case K.Str: return x.ToString();
                case K.Num: case K.Hex: case K.Raw: return x.ToString();
                case K.QId: return Q(x.S);
                case K.Var:
                    // @@VERSION, @@SERVERNAME and @@LANGUAGE give fixed text, and any @@ name not
                    // listed gives 0, whereas SQL Server reports the real server values and
                    // rejects an undeclared variable name with an error.
                    if (x.S.StartsWith("@@"))
                        return x.S.ToUpperInvariant() switch
                        {
                            "@@IDENTITY" => s.LastIdentity.ToString(), "@@ROWCOUNT" => f.RowCount.ToString(), "@@SPID" => s.Spid.ToString(),
                            "@@VERSION" => "'Microsoft SQL Server 2019 (RTM) - 15.0.2000.5 (X64) on SQLite'", "@@SERVERNAME" => "'SQLSERVER'",
                            "@@ERROR" => (f.LastErr?.Number ?? 0).ToString(), "@@LANGUAGE" => "'us_english'", _ => "0"
                        };
                    s.GetVar(f, x.S); UsedVars.Add(x.S); return x.S;
            }
            if (x.Is("NULL")) return "NULL";
            if (x.Is("CURRENT_TIMESTAMP")) return Now;
            if (i < b && t[i].Op("(")) return Call(x.S, t, ref i, b);
            return Q(x.S);
        }

        const string Now = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')";
        static string Lit(string s) => "'" + s.Replace("'", "''") + "'";

        string Call(string name, List<Tok> t, ref int i, int b)
        {
            int open = i, close = Math.Min(Match(t, i), b); i = close + 1;
            var args = Split(t, open + 1, close);
            string A(int k) => k < args.Count ? Emit(t, args[k].a, args[k].b) : "NULL";
            string Raw(int k) => string.Join("", t.GetRange(args[k].a, args[k].b - args[k].a).Select(x => x.S));
            string all = string.Join(", ", args.Select((_, k) => A(k)));
            string r;
            switch (name.ToUpperInvariant())
            {
                case "CONVERT": case "TRY_CONVERT":
                    r = $"{(name.ToUpperInvariant() == "CONVERT" ? "tsql_convert" : "tsql_tryconvert")}({Lit(Raw(0))}, {A(1)}{(args.Count > 2 ? ", " + A(2) : "")})"; break;
                case "CAST": case "TRY_CAST":
                    {
                        int asAt = -1; for (int k = open + 1; k < close; k++) { if (t[k].Op("(")) { k = Match(t, k); continue; } if (t[k].Is("AS")) asAt = k; }
                        var type = string.Join("", t.GetRange(asAt + 1, close - asAt - 1).Select(x => x.S));
                        r = $"{(name.ToUpperInvariant() == "CAST" ? "tsql_convert" : "tsql_tryconvert")}({Lit(type)}, {Emit(t, open + 1, asAt)})"; break;
                    }
                case "ISNULL": r = $"ifnull({all})"; break;
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": r = Now; break;
                case "GETUTCDATE": case "SYSUTCDATETIME": r = "strftime('%Y-%m-%d %H:%M:%f','now')"; break;
                case "DATEADD": case "DATEDIFF": case "DATEPART": case "DATENAME":
                    r = $"tsql_{name.ToLowerInvariant()}({Lit(Raw(0))}{string.Concat(args.Skip(1).Select((_, k) => ", " + A(k + 1)))})"; break;
                case "YEAR": case "MONTH": case "DAY": case "LEN": case "CHARINDEX": case "LEFT": case "RIGHT": case "CEILING": case "FLOOR": case "REPLICATE": case "STR":
                case "ISNUMERIC": case "ISDATE": case "POWER": case "OBJECT_ID": case "DB_ID":
                    r = $"tsql_{name.ToLowerInvariant()}({all})"; break;
                case "SUBSTRING": r = $"substr({all})"; break;
                case "SPACE": r = $"tsql_replicate(' ', {all})"; break;
                // SQLite's length counts characters for text, whereas SQL Server's DATALENGTH
                // counts bytes, so an nvarchar value of 3 characters gives 3 here rather than 6.
                case "DATALENGTH": r = $"length({all})"; break;
                // Gives 32 upper-case hex digits with no hyphens, whereas SQL Server's NEWID
                // returns a uniqueidentifier shown in the hyphenated 8-4-4-4-12 form.
                case "NEWID": r = "upper(hex(randomblob(16)))"; break;
                // The table name given to IDENT_CURRENT is ignored and the session's last identity
                // is used, whereas SQL Server returns the last identity generated for that named
                // table in any session.
                case "SCOPE_IDENTITY": case "IDENT_CURRENT": r = s.LastIdentity.ToString(); break;
                case "DB_NAME": r = Lit(s.Catalog); break;
                case "SUSER_SNAME": case "SUSER_NAME": case "USER_NAME": case "SYSTEM_USER": r = Lit(s.Login); break;
                case "HOST_NAME": r = Lit(s.Host); break;
                case "APP_NAME": r = Lit(s.App); break;
                case "COUNT_BIG": r = $"count({Emit(t, open + 1, close)})"; break;
                case "ASCII": case "UNICODE": r = $"unicode({all})"; break;
                case "CHAR": case "NCHAR": r = $"char({all})"; break;
                // A third argument is dropped, so ROUND(x, n, 1) rounds here where SQL Server
                // truncates.
                case "ROUND": r = $"round({A(0)}, {A(1)})"; break;
                case "ERROR_MESSAGE": r = f.LastErr == null ? "NULL" : Lit(f.LastErr.Message); break;
                case "ERROR_NUMBER": r = (f.LastErr?.Number ?? 0).ToString(); break;
                default:
                    if (s.IsUdf(name)) { r = $"{Q(name)}({all})"; break; }
                    r = $"{name}({Emit(t, open + 1, close)})"; break;
            }
            if (i < b && t[i].Is("OVER") && i + 1 < b && t[i + 1].Op("("))
            { int o2 = i + 1, c2 = Math.Min(Match(t, o2), b); r += " OVER (" + Emit(t, o2 + 1, c2) + ")"; i = c2 + 1; }
            return r;
        }
    }

    public partial class Session
    {
        // ------------------------------------------------------------------ DDL

        void Ddl(List<Tok> t, Frame f)
        {
            int p = 1; bool create = t[0].Is("CREATE"), alter = t[0].Is("ALTER");
            if (t[p].Is("OR") && t[p + 1].Is("ALTER")) p += 2;
            var what = t[p].S.ToUpperInvariant();
            if ((create || alter) && (what == "PROC" || what == "PROCEDURE" || what == "FUNCTION" || what == "TRIGGER"))
            {
                var text = string.Join(" ", t.Select(x => x.K == K.Var ? x.S : x.ToString()));
                var m = Module.Parse(text);
                // A trigger is parsed and then discarded, so it is never stored and never fires,
                // unlike SQL Server, which keeps it and runs it on the table's changes.
                if (m.Kind == "TR") return;
                using var c = Conn.CreateCommand();
                c.CommandText = (create && !t[1].Is("OR") ? "INSERT" : "INSERT OR REPLACE") + " INTO main._tsql_modules(name, type, text) VALUES (@n, @k, @t)";
                c.Parameters.AddWithValue("@n", m.Name); c.Parameters.AddWithValue("@k", m.Kind); c.Parameters.AddWithValue("@t", text);
                try { c.ExecuteNonQuery(); } catch (SqliteException) { throw new SqlErr(2714, $"There is already an object named '{m.Name}' in the database."); }
                Srv.Modules.Remove(Catalog + "|" + m.Name); udfs.Remove(m.Name);
                return;
            }
            var rw = new Rewriter(this, f);
            string Name(ref int q) { var n = new List<string> { t[q++].S }; while (q < t.Count && t[q].Op(".")) { q++; if (t[q].Op(".")) { n.Add(""); continue; } n.Add(t[q++].S); } return n.Count >= 3 ? SchemaFor(n[0]) + ".[" + n.Last() + "]" : "[" + n.Last() + "]"; }
            string Bare(string n) => n.Substring(n.LastIndexOf('[') + 1).TrimEnd(']');
            DeclCache.Clear();
            if (what == "DATABASE")
            {
                var name = t[p + 1].S;
                if (create)
                {
                    if (Srv.FindCatalog(name) != null) throw new SqlErr(1801, $"Database '{name}' already exists. Choose a different database name.");
                    using var c = new SqliteConnection("Data Source=" + Srv.PathOf(name)); c.Open(); using var k = c.CreateCommand(); k.CommandText = "PRAGMA user_version=1"; k.ExecuteNonQuery();
                }
                else if (t[0].Is("DROP")) { var real = Srv.FindCatalog(name); if (real != null) { SqliteConnection.ClearAllPools(); System.IO.File.Delete(Srv.PathOf(real)); } }
                return;
            }
            if (t[0].Is("TRUNCATE")) { p = 2; var n = Name(ref p); Run($"DELETE FROM {n}"); try { Run($"DELETE FROM sqlite_sequence WHERE name = '{Bare(n)}'"); } catch (SqliteException) { } return; }
            if (t[0].Is("DROP"))
            {
                p++; bool ifx = t[p].Is("IF") && t[p + 1].Is("EXISTS"); if (ifx) p += 2;
                if (what == "PROC" || what == "PROCEDURE" || what == "FUNCTION" || what == "TRIGGER")
                {
                    while (p < t.Count) { int q = p; var n = Bare(Name(ref q)); p = q + 1; Query("DELETE FROM main._tsql_modules WHERE name = @p0 COLLATE NOCASE", n); Srv.Modules.Remove(Catalog + "|" + n); }
                    return;
                }
                if (what == "INDEX")
                {
                    int q = p; var n = Name(ref q); if (q < t.Count && t[q].Is("ON")) { q++; var tb = Bare(Name(ref q)); n = $"[{tb}_{Bare(n)}]"; }
                    else n = n.Replace("].[", "_"); Run($"DROP INDEX IF EXISTS {n}"); return;
                }
                while (p < t.Count) { int q = p; var n = Name(ref q); p = q + 1; if (n.StartsWith("[#")) n = "temp." + n; Run($"DROP {what} {(ifx ? "IF EXISTS " : "")}{n}"); }
                return;
            }
            if (what == "VIEW")
            {   // a view is an SQLite view over its rewritten SELECT
                int q = p + 1; var n = Name(ref q); int a = Rewriter.FindTop(t, q, t.Count, "AS");
                // ALTER VIEW does nothing here, since the view is written only when the statement
                // is a CREATE, whereas SQL Server replaces the view's definition.
                if (create) Run($"CREATE VIEW {n} AS " + rw.Rewrite(t.GetRange(a + 1, t.Count - a - 1)));
                return;
            }
            bool unique = false;
            while (t[p].IsAny("UNIQUE", "CLUSTERED", "NONCLUSTERED")) { unique |= t[p].Is("UNIQUE"); p++; what = t[p].S.ToUpperInvariant(); }
            if (what == "INDEX")
            {
                p++; var iname = t[p++].S; p++; // ON
                var tbl = Name(ref p); int cl = Rewriter.Match(t, p);
                var cols = string.Join(", ", Split(t, p + 1, cl).Select(c => "[" + t[c.a].S + "]" + (c.b - c.a > 1 && t[c.a + 1].Is("DESC") ? " DESC" : "")));
                var schema = tbl.Contains("].[") || tbl.StartsWith("main.") ? tbl[..tbl.IndexOf('.')] + "." : "";
                Run($"CREATE {(unique ? "UNIQUE " : "")}INDEX IF NOT EXISTS {schema}[{Bare(tbl)}_{iname}] ON [{Bare(tbl)}] ({cols})");
                return;
            }
            if (what == "TABLE" && create) { CreateTable(t, p + 1, rw); return; }
            if (what == "TABLE" && alter)
            {
                p++; var tbl = Name(ref p);
                if (t[p].Is("WITH")) p += 2;
                // Only ADD of columns and DROP COLUMN have an effect; ADD CONSTRAINT, ALTER COLUMN
                // and the other forms return having changed nothing, where SQL Server applies
                // them.
                if (t[p].Is("ADD") && !t[p + 1].IsAny("CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK", "DEFAULT"))
                {
                    foreach (var c in Split(t, p + 1, t.Count)) { var def = ColumnDef(t, c.a, c.b, rw, out _, out _); if (def != null) Run($"ALTER TABLE {tbl} ADD COLUMN {def}"); }
                }
                else if (t[p].Is("DROP") && t[p + 1].Is("COLUMN")) Run($"ALTER TABLE {tbl} DROP COLUMN [{t[p + 2].S}]");
                return;
            }
        }

        static List<(int a, int b)> Split(List<Tok> t, int a, int b)
        {
            var l = new List<(int, int)>(); int p = a;
            while (p < b) { int e = p, d = 0; for (; e < b; e++) { if (t[e].Op("(")) d++; else if (t[e].Op(")")) d--; else if (d == 0 && t[e].Op(",")) break; } l.Add((p, e)); p = e + 1; }
            return l;
        }

        static readonly string[] TextTypes = { "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml" };

        string ColumnDef(List<Tok> t, int a, int b, Rewriter rw, out bool identity, out bool pk)
        {
            identity = false; pk = false; long seed = 1;
            var name = t[a].S; int p = a + 1;
            // A computed column (name AS expression) is left out of the table altogether, whereas
            // SQL Server keeps it as a column whose value can be read.
            if (p < b && t[p].Is("AS")) return null; // computed column
            var type = t[p++].S; var tl = type.ToLowerInvariant();
            if (p < b && t[p].Op("(")) { int c = Rewriter.Match(t, p); var arg = string.Join("", t.GetRange(p + 1, c - p - 1).Select(x => x.S)); if (!arg.Equals("max", StringComparison.OrdinalIgnoreCase)) type += "(" + arg + ")"; p = c + 1; }
            var sb = new StringBuilder(); string def = null; bool notNull = false, uniq = false;
            while (p < b)
            {
                var x = t[p];
                // Only the seed of IDENTITY(seed, increment) is read; the increment is ignored and
                // the column becomes an SQLite AUTOINCREMENT key that steps by one, unlike SQL
                // Server, which honours the increment.
                if (x.Is("IDENTITY")) { identity = true; p++; if (p < b && t[p].Op("(")) { seed = (long)(Types.ToNum(t[p + 1].S) ?? 1); p = Rewriter.Match(t, p) + 1; } }
                else if (x.Is("NOT") && p + 1 < b && t[p + 1].Is("NULL")) { notNull = true; p += 2; }
                else if (x.Is("PRIMARY")) { pk = true; p += 2; }
                else if (x.Is("UNIQUE")) { uniq = true; p++; }
                else if (x.Is("DEFAULT"))
                {
                    p++; int e = p + 1; if (t[p].Op("(")) e = Rewriter.Match(t, p) + 1; else if (p + 1 < b && t[p + 1].Op("(")) e = Rewriter.Match(t, p + 1) + 1;
                    else if (t[p].Op("-")) e = p + 2;
                    def = rw.Emit(t, p, e); p = e;
                }
                else if (x.Is("COLLATE") || x.Is("CONSTRAINT")) p += 2;
                else if (x.Is("REFERENCES")) { p += 2; while (p < b && (t[p].Op(".") || t[p].IsName && !t[p].IsAny("NOT", "NULL", "DEFAULT", "ON"))) p++; if (p < b && t[p].Op("(")) p = Rewriter.Match(t, p) + 1; while (p + 2 < b && t[p].Is("ON")) p += 3; }
                else if (x.Is("CHECK")) p = Rewriter.Match(t, p + 1) + 1;
                else if (x.Op("(")) p = Rewriter.Match(t, p) + 1;
                else p++;
            }
            if (identity) { pendingSeed = seed; return $"[{name}] INTEGER PRIMARY KEY AUTOINCREMENT"; }
            sb.Append($"[{name}] {type}");
            if (notNull) sb.Append(" NOT NULL");
            // A NOT NULL column with no DEFAULT is given DEFAULT '' for text types or 0 for most
            // others, so an INSERT that omits it succeeds here, where SQL Server rejects it for
            // putting NULL into the column.
            if (def != null) sb.Append(" DEFAULT (" + def + ")");
            else if (notNull && !pk) sb.Append(TextTypes.Contains(tl) ? " DEFAULT ('')" : tl.Contains("date") ? "" : " DEFAULT (0)");
            if (TextTypes.Contains(tl)) sb.Append(" COLLATE TSQL");
            if (uniq) sb.Append(" UNIQUE");
            return sb.ToString();
        }
        long pendingSeed = 1;

        void CreateTable(List<Tok> t, int p, Rewriter rw)
        {
            var parts = new List<string> { t[p++].S }; while (t[p].Op(".")) { p++; if (t[p].Op(".")) { parts.Add(""); continue; } parts.Add(t[p++].S); }
            var bare = parts.Last(); bool temp = bare.StartsWith("#");
            var full = temp ? $"temp.[{bare}]" : parts.Count >= 3 ? SchemaFor(parts[0]) + $".[{bare}]" : $"main.[{bare}]";
            int close = Rewriter.Match(t, p);
            var cols = new List<string>(); var cons = new List<string>(); bool hasIdentity = false; string pkCol = null; long seed = 1;
            foreach (var (a, b) in Split(t, p + 1, close))
            {
                // Table-level FOREIGN KEY and CHECK constraints and inline INDEX clauses are
                // dropped below, as are REFERENCES and CHECK on a single column in ColumnDef, so
                // none of them is enforced or created, unlike SQL Server.
                int q = a; if (t[q].Is("CONSTRAINT")) q += 2;
                if (t[q].IsAny("PRIMARY", "UNIQUE"))
                {
                    int o = q; while (!t[o].Op("(")) o++;
                    var list = string.Join(", ", Split(t, o + 1, Rewriter.Match(t, o)).Select(c => "[" + t[c.a].S + "]"));
                    cons.Add((t[q].Is("PRIMARY") ? "PRIMARY KEY" : "UNIQUE") + " (" + list + ")");
                }
                else if (t[q].IsAny("FOREIGN", "CHECK", "INDEX")) { }
                else
                {
                    var def = ColumnDef(t, a, b, rw, out bool id, out bool pk);
                    if (def == null) continue;
                    if (id) { hasIdentity = true; seed = pendingSeed; }
                    if (pk && !id) { pkCol = t[a].S; }
                    cols.Add(def);
                }
            }
            if (pkCol != null) cons.Add((hasIdentity ? "UNIQUE" : "PRIMARY KEY") + $" ([{pkCol}])");
            if (hasIdentity) cons = cons.Select(c => c.Replace("PRIMARY KEY", "UNIQUE")).ToList();
            // the identity column is the rowid; a primary key on it alone is already there
            var idCol = cols.FirstOrDefault(c => c.EndsWith("AUTOINCREMENT"));
            if (idCol != null) cons.RemoveAll(c => c == "UNIQUE (" + idCol[..idCol.IndexOf(']')] + "])");
            Run($"CREATE {(temp ? "TEMP " : "")}TABLE {full} ({string.Join(", ", cols.Concat(cons))})");
            if (hasIdentity && seed != 1) Run($"INSERT INTO {full[..(full.IndexOf('.') + 1)]}sqlite_sequence(name, seq) VALUES ('{bare}', {seed - 1})");
        }
    }
}
