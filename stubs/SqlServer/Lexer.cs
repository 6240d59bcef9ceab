// Stands in for SQL Server's T-SQL parser: tokens and the statement tree of the subset the project uses.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SqlServer
{
    public enum K { Id, QId, Str, Num, Var, Op, Hex, Raw }

    public class Tok
    {
        public K K; public string S;
        public Tok(K k, string s) { K = k; S = s; }
        public bool Is(string w) => K == K.Id && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
        public bool IsAny(params string[] w) => K == K.Id && w.Any(x => string.Equals(S, x, StringComparison.OrdinalIgnoreCase));
        public bool Op(string o) => K == K.Op && S == o;
        public bool IsName => K == K.Id || K == K.QId || K == K.Raw;
        public override string ToString() => K switch
        {
            K.Str => "'" + S.Replace("'", "''") + "'",
            K.QId => "[" + S + "]",
            K.Hex => "X'" + S + "'",
            _ => S
        };
    }

    public static class Lexer
    {
        public static List<Tok> Lex(string s)
        {
            var l = new List<Tok>(); int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*')
                {
                    int depth = 0;
                    do { if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; } else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; } else i++; } while (i < n && depth > 0);
                    continue;
                }
                // The N prefix is dropped, so N'x' and 'x' give the same Str token, whereas SQL
                // Server types the first as nvarchar and the second as varchar.
                if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
                if (c == '\'' || c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : c; var sb = new StringBuilder(); i++;
                    while (i < n) { if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } break; } sb.Append(s[i++]); }
                    i++;
                    l.Add(c == '\'' ? new Tok(K.Str, Types.NormDate(sb.ToString())) : new Tok(K.QId, sb.ToString()));
                    continue;
                }
                if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
                {
                    int st = i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++;
                    var h = s.Substring(st, i - st); l.Add(new Tok(K.Hex, h.Length % 2 == 1 ? "0" + h : h)); continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
                {
                    int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i + 1 < n && (s[i] == 'e' || s[i] == 'E') && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < n && char.IsDigit(s[i + 2]))))
                    { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    l.Add(new Tok(K.Num, s.Substring(st, i - st))); continue;
                }
                if (c == '@' || c == '#' || char.IsLetter(c) || c == '_')
                {
                    int st = i; i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                    var w = s.Substring(st, i - st);
                    l.Add(c == '@' ? new Tok(K.Var, w.ToLowerInvariant()) : c == '#' ? new Tok(K.QId, w) : new Tok(K.Id, w));
                    continue;
                }
                string two = i + 1 < n ? s.Substring(i, 2) : "";
                if (two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "!<" || two == "!>" || two == "+=" || two == "-=")
                { l.Add(new Tok(K.Op, two)); i += 2; continue; }
                l.Add(new Tok(K.Op, c.ToString())); i++;
            }
            return l;
        }
    }

    public abstract class Stmt { }
    public class SimpleStmt : Stmt { public List<Tok> T; public override string ToString() => string.Join(" ", T); }
    public class BlockStmt : Stmt { public List<Stmt> Body = new List<Stmt>(); }
    public class IfStmt : Stmt { public List<Tok> Cond; public Stmt Then, Else; }
    public class WhileStmt : Stmt { public List<Tok> Cond; public Stmt Body; }
    public class TryStmt : Stmt { public BlockStmt Try, Catch; }

    /// <summary>Splits a token list into statements; T-SQL needs no semicolons, so a statement ends where another may begin.</summary>
    public class Parser
    {
        static readonly HashSet<string> Starters = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT","INSERT","UPDATE","DELETE","IF","ELSE","BEGIN","END","DECLARE","SET","EXEC","EXECUTE","RETURN","PRINT","USE","CREATE","ALTER","DROP",
          "TRUNCATE","WHILE","WITH","RAISERROR","THROW","COMMIT","ROLLBACK","BREAK","CONTINUE","MERGE","GRANT","SAVE","DBCC","CHECKPOINT","GOTO","DENY","REVOKE" };
        readonly List<Tok> t; int p;
        public Parser(List<Tok> t) { this.t = t; }

        public List<Stmt> ParseAll()
        {
            var l = new List<Stmt>();
            if (t.Count > 0 && t[0].IsName && !Starters.Contains(t[0].S) && !(t.Count > 1 && t[1].Op(":")))
                l.Add(Simple(true));
            while (p < t.Count) { if (t[p].Op(";")) { p++; continue; } l.Add(Stmt()); }
            return l;
        }

        bool At(string w, int o = 0) => p + o < t.Count && t[p + o].Is(w);

        Stmt Stmt()
        {
            while (p < t.Count && t[p].Op(";")) p++;
            if (p >= t.Count) return new BlockStmt();
            if (At("BEGIN") && !At("TRAN", 1) && !At("TRANSACTION", 1))
            {
                bool isTry = At("TRY", 1); p += isTry ? 2 : 1;
                var b = Block();
                if (isTry)
                {
                    // The token after END is skipped without checking that it is TRY; SQL Server
                    // rejects a TRY block that does not close with END TRY.
                    p++; // TRY after END
                    while (p < t.Count && t[p].Op(";")) p++;
                    var ts = new TryStmt { Try = b };
                    // A TRY block with no CATCH block after it is accepted here and leaves Catch
                    // null; SQL Server requires BEGIN CATCH to follow END TRY.
                    if (At("BEGIN") && At("CATCH", 1)) { p += 2; ts.Catch = Block(); p++; }
                    return ts;
                }
                return b;
            }
            if (At("IF") || At("WHILE"))
            {
                bool isIf = At("IF"); p++;
                var cond = Expr();
                var body = Stmt();
                if (!isIf) return new WhileStmt { Cond = cond, Body = body };
                var s = new IfStmt { Cond = cond, Then = body };
                int save = p; while (p < t.Count && t[p].Op(";")) p++;
                if (At("ELSE")) { p++; s.Else = Stmt(); } else p = save;
                return s;
            }
            // Statements before CREATE or ALTER in the same batch are accepted here, whereas SQL
            // Server requires CREATE or ALTER of a procedure, function, trigger or view to be the
            // first statement of its batch.
            if ((At("CREATE") || At("ALTER")) && (IsModule(1) || (At("OR", 1) && IsModule(3))))
            { var r = new SimpleStmt { T = t.GetRange(p, t.Count - p) }; p = t.Count; return r; }
            return Simple(false);
        }

        bool IsModule(int o) => At("PROC", o) || At("PROCEDURE", o) || At("FUNCTION", o) || At("TRIGGER", o) || At("VIEW", o);

        BlockStmt Block()
        {
            var b = new BlockStmt();
            while (p < t.Count)
            {
                if (t[p].Op(";")) { p++; continue; }
                if (At("END")) { p++; break; }
                b.Body.Add(Stmt());
            }
            return b;
        }

        List<Tok> Expr()
        {
            int st = p, depth = 0, cs = 0;
            while (p < t.Count)
            {
                var x = t[p];
                if (x.Op("(")) depth++; else if (x.Op(")")) depth--;
                else if (x.Is("CASE")) cs++; else if (x.Is("END") && cs > 0) cs--;
                else if (depth == 0 && cs == 0 && p > st && x.K == K.Id && Starters.Contains(x.S)) break;
                p++;
            }
            return t.GetRange(st, p - st);
        }

        SimpleStmt Simple(bool bareExec)
        {
            int st = p; var kind = t[p].S.ToUpperInvariant(); p++;
            int depth = 0, cs = 0; bool seenSel = false, seenSet = false, seenMain = false;
            if (kind == "BEGIN" || kind == "COMMIT" || kind == "ROLLBACK" || kind == "SAVE")
            {   // BEGIN TRAN [name], COMMIT [TRAN] [name]
                if (p < t.Count && t[p].IsAny("TRAN", "TRANSACTION", "WORK")) p++;
                if (p < t.Count && (t[p].K == K.Var || (t[p].IsName && !Starters.Contains(t[p].S)))) p++;
                return new SimpleStmt { T = t.GetRange(st, p - st) };
            }
            while (p < t.Count)
            {
                var x = t[p];
                if (x.Op("(")) depth++;
                else if (x.Op(")")) { if (depth == 0) break; depth--; }
                else if (x.Is("CASE")) cs++;
                else if (x.Is("END") && cs > 0) cs--;
                else if (depth == 0 && cs == 0)
                {
                    if (x.Op(";")) { p++; break; }
                    if (x.Is("END") || x.Is("ELSE")) break;
                    if (x.K == K.Id && Starters.Contains(x.S))
                    {
                        var w = x.S.ToUpperInvariant(); var prev = t[p - 1];
                        bool cont = false;
                        if (w == "SELECT") cont = prev.IsAny("UNION", "ALL", "EXCEPT", "INTERSECT") || (kind == "INSERT" && !seenSel) || (kind == "WITH" && !seenMain);
                        else if (w == "SET") cont = kind == "UPDATE" && !seenSet || (kind == "WITH" && seenMain && !seenSet);
                        else if (w == "INSERT" || w == "UPDATE" || w == "DELETE") cont = (kind == "WITH" && !seenMain) || (prev.Is("ON") && kind != "SET");
                        else if (w == "WITH") cont = (p + 1 < t.Count && (t[p + 1].Op("(") || t[p + 1].IsAny("TIES", "CHECK", "NOCHECK"))) || kind == "CREATE" || kind == "ALTER";
                        else if (w == "EXEC" || w == "EXECUTE") cont = kind == "INSERT" && !seenSel;
                        if (!cont) break;
                        if (w == "SELECT" || w == "EXEC" || w == "EXECUTE") seenSel = true;
                        if (w == "SET") seenSet = true;
                        if (kind == "WITH" && (w == "SELECT" || w == "INSERT" || w == "UPDATE" || w == "DELETE")) seenMain = true;
                    }
                    if (x.Is("VALUES")) seenSel = true;
                }
                p++;
            }
            var toks = t.GetRange(st, p - st);
            if (bareExec) toks.Insert(0, new Tok(K.Id, "EXEC"));
            return new SimpleStmt { T = toks };
        }
    }
}
