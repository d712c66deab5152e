// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// TSqlTranslator rewrites the T-SQL an application writes into PostgreSQL, rule by rule,
// on a token list (string literals, comments and quoted names are never touched by the rules).
// Functions that PostgreSQL lacks (getdate, len, dateadd, ...) come from setup.sql.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    public static class TSqlTranslator
    {
        enum Kind { Ws, Comment, Str, Quoted, Bracket, Word, Var, Num, Op }

        sealed class Tok
        {
            public Kind Kind; public string Text;
            public Tok(Kind kind, string text) { Kind = kind; Text = text; }
            public string Lower => Text.ToLowerInvariant();
            public bool Sig => Kind != Kind.Ws && Kind != Kind.Comment;
            public bool Is(string word) => Kind == Kind.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
            public bool IsAny(ICollection<string> words) => Kind == Kind.Word && words.Contains(Lower);
            public bool Op(string op) => Kind == Kind.Op && Text == op;
            public bool Ident => Kind == Kind.Word || Kind == Kind.Quoted;
            public string Name => Kind == Kind.Quoted ? Text.Substring(1, Text.Length - 2) : Lower;
            public override string ToString() => Text;
        }

        // PostgreSQL reserved words that T-SQL code may use as plain names: they get quoted.
        static readonly HashSet<string> PgOnlyReserved = Set(
            "analyse analyze array asymmetric both concurrently do freeze ilike lateral leading limit " +
            "localtime localtimestamp notnull placing returning similar symmetric trailing variadic verbose window");
        static readonly HashSet<string> Hints = Set(
            "nolock readuncommitted readcommitted readcommittedlock updlock rowlock holdlock readpast tablock tablockx " +
            "paglock xlock nowait serializable repeatableread forceseek forcescan noexpand index");
        static readonly HashSet<string> OnOffOptions = Set(
            "nocount ansi_nulls ansi_warnings ansi_padding ansi_null_dflt_on quoted_identifier arithabort arithignore " +
            "xact_abort concat_null_yields_null numeric_roundabort implicit_transactions fmtonly statistics " +
            "lock_timeout deadlock_priority rowcount language textsize nocount datefirst");
        static readonly HashSet<string> JoinWords = Set("join inner left right full cross outer apply");
        static readonly HashSet<string> NotAlias = Set(
            "on join inner left right full cross outer apply where with group order having union set from as " +
            "using except intersect limit option");
        static readonly HashSet<string> SelectListEnd = Set(
            "from into where group order having union except intersect limit for option");
        static readonly HashSet<string> TsqlOnlyTypes = Set(
            "nvarchar nchar ntext datetime datetime2 smalldatetime datetimeoffset tinyint money smallmoney " +
            "uniqueidentifier image varbinary binary bit sysname sql_variant");
        static readonly HashSet<string> PlainTypes = Set(
            "int integer bigint smallint varchar char decimal numeric float real text date time xml");
        static readonly Dictionary<string, string> Renames = new Dictionary<string, string>
        {
            ["isnull"] = "coalesce", ["count_big"] = "count", ["stdev"] = "stddev_samp", ["stdevp"] = "stddev_pop",
            ["var"] = "var_samp", ["varp"] = "var_pop", ["replace"] = "mssql_replace",
        };

        static HashSet<string> Set(string words) =>
            new HashSet<string>(words.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));

        static readonly ConcurrentDictionary<string, string> Cache = new ConcurrentDictionary<string, string>();

        /// <summary>Rewrites T-SQL into PostgreSQL. Returns "" when nothing is left to run (SET NOCOUNT ON, ...).</summary>
        public static string Translate(string sql)
        {
            if (string.IsNullOrWhiteSpace(sql)) return "";
            if (Cache.Count > 20000) Cache.Clear();          // SQL built with literals would grow it without end
            return Cache.GetOrAdd(sql, s =>
            {
                var toks = Tokenize(s);
                Normalize(toks);
                var parts = new List<string>();
                foreach (var stmt in SplitStatements(toks))
                {
                    var text = TranslateStatement(stmt);
                    if (!string.IsNullOrWhiteSpace(text)) parts.Add(text.Trim());
                }
                // CREATE VIEW: SQL Server keeps the text a view was made with (INFORMATION_SCHEMA.VIEWS.VIEW_DEFINITION), here its comment
                var view = Regex.Match(parts.Count == 1 ? parts[0] : "", @"^CREATE\s+VIEW\s+(\S+)\s+AS\s", RegexOptions.IgnoreCase);
                if (view.Success) parts.Add("COMMENT ON VIEW " + view.Groups[1].Value + " IS '" + s.Replace("'", "''") + "'");
                return string.Join(";\n", parts);
            });
        }

        // ---------------------------------------------------------------- tokens

        static List<Tok> Tokenize(string s)
        {
            var r = new List<Tok>();
            int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i]; int st = i;
                if (char.IsWhiteSpace(c)) { while (i < n && char.IsWhiteSpace(s[i])) i++; r.Add(new Tok(Kind.Ws, s.Substring(st, i - st))); }
                else if (c == '-' && At(s, i + 1) == '-') { while (i < n && s[i] != '\n') i++; r.Add(new Tok(Kind.Comment, s.Substring(st, i - st))); }
                else if (c == '/' && At(s, i + 1) == '*')
                {
                    int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = e < 0 ? n : e + 2; r.Add(new Tok(Kind.Comment, s.Substring(st, i - st)));
                }
                else if ((c == 'N' || c == 'n') && At(s, i + 1) == '\'') { i++; r.Add(new Tok(Kind.Str, ReadQuoted(s, ref i, '\''))); }
                else if (c == '\'') r.Add(new Tok(Kind.Str, ReadQuoted(s, ref i, '\'')));
                else if (c == '"') r.Add(new Tok(Kind.Quoted, ReadQuoted(s, ref i, '"')));
                else if (c == '[')
                {
                    var sb = new StringBuilder(); i++;
                    while (i < n)
                    {
                        if (s[i] == ']') { if (At(s, i + 1) == ']') { sb.Append(']'); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    r.Add(new Tok(Kind.Bracket, sb.ToString()));
                }
                else if (c == '@') { i++; while (i < n && (s[i] == '@' || IsWordChar(s[i]))) i++; r.Add(new Tok(Kind.Var, s.Substring(st, i - st))); }
                else if (char.IsLetter(c) || c == '_' || c == '#') { while (i < n && IsWordChar(s[i])) i++; r.Add(new Tok(Kind.Word, s.Substring(st, i - st))); }
                else if (char.IsDigit(c) || (c == '.' && char.IsDigit(At(s, i + 1))))
                {
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '.')) i++;
                    r.Add(new Tok(Kind.Num, s.Substring(st, i - st)));
                }
                else
                {
                    string two = i + 1 < n ? s.Substring(i, 2) : "";
                    var len = two == "<>" || two == "!=" || two == "<=" || two == ">=" || two == "::" || two == "||" ? 2 : 1;
                    r.Add(new Tok(Kind.Op, s.Substring(i, len))); i += len;
                }
            }
            return r;
        }

        static char At(string s, int i) => i < s.Length ? s[i] : '\0';
        static bool IsWordChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '$' || c == '#';

        static string ReadQuoted(string s, ref int i, char q)
        {
            int st = i; i++;
            while (i < s.Length)
            {
                if (s[i] == q) { if (At(s, i + 1) == q) { i += 2; continue; } i++; break; }
                i++;
            }
            return s.Substring(st, i - st);
        }

        static Tok QuotedName(string name) => new Tok(Kind.Quoted, "\"" + name.ToLowerInvariant().Replace("\"", "\"\"") + "\"");
        static string Emit(IEnumerable<Tok> toks) => string.Concat(toks.Select(t => t.Text));
        static string Emit(List<Tok> t, int from, int to) => Emit(t.Skip(from).Take(Math.Max(0, to - from)));

        static int Next(List<Tok> t, int i) { for (i++; i < t.Count; i++) if (t[i].Sig) return i; return -1; }
        static int Prev(List<Tok> t, int i) { for (i--; i >= 0; i--) if (t[i].Sig) return i; return -1; }
        static Tok NextTok(List<Tok> t, int i) { var j = Next(t, i); return j < 0 ? Empty : t[j]; }
        static Tok PrevTok(List<Tok> t, int i) { var j = Prev(t, i); return j < 0 ? Empty : t[j]; }
        static readonly Tok Empty = new Tok(Kind.Ws, "");

        static int Close(List<Tok> t, int open)
        {
            int depth = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].Op("(")) depth++;
                else if (t[i].Op(")") && --depth == 0) return i;
            }
            return t.Count - 1;
        }

        /// <summary>First Word among <paramref name="words"/> at the nesting level of <paramref name="from"/>.</summary>
        static int FindTop(List<Tok> t, int from, int to, params string[] words)
        {
            int depth = 0;
            for (int i = Math.Max(from, 0); i < to && i < t.Count; i++)
            {
                if (t[i].Op("(")) depth++;
                else if (t[i].Op(")")) { if (--depth < 0) return -1; }
                else if (depth == 0 && t[i].Kind == Kind.Word && words.Contains(t[i].Lower)) return i;
            }
            return -1;
        }

        /// <summary>Splits [from, to) on commas of its own nesting level.</summary>
        static List<(int from, int to)> SplitTop(List<Tok> t, int from, int to)
        {
            var r = new List<(int, int)>(); int depth = 0, st = from;
            for (int i = from; i < to; i++)
            {
                if (t[i].Op("(")) depth++;
                else if (t[i].Op(")")) depth--;
                else if (depth == 0 && t[i].Op(",")) { r.Add((st, i)); st = i + 1; }
            }
            r.Add((st, to));
            return r;
        }

        static void Splice(List<Tok> t, int from, int toInclusive, string text)
        {
            t.RemoveRange(from, toInclusive - from + 1);
            t.InsertRange(from, Tokenize(text));
        }

        static readonly HashSet<string> LineStatements = Set("alter create exec execute");

        static List<List<Tok>> SplitStatements(List<Tok> t)
        {
            var r = new List<List<Tok>> { new List<Tok>() }; int depth = 0;
            foreach (var k in t)
            {
                if (k.Op("(")) depth++; else if (k.Op(")")) depth--;
                var cur = r[r.Count - 1];      // a script's statements one a line, without ';': ALTER/CREATE/EXEC opening a line
                if (depth == 0 && k.IsAny(LineStatements) && cur.Count > 0 && cur[cur.Count - 1].Kind == Kind.Ws && cur[cur.Count - 1].Text.Contains("\n") && cur.Any(x => x.Sig)) r.Add(new List<Tok>());
                if (depth == 0 && k.Op(";")) r.Add(new List<Tok>()); else r[r.Count - 1].Add(k);
            }
            return r;
        }

        /// <summary>INSERT ... VALUES (...) SELECT SCOPE_IDENTITY() without a semicolon: two statements.</summary>
        static IEnumerable<List<Tok>> SplitAfterValues(List<Tok> t)
        {
            int first = Next(t, -1);
            int values = first >= 0 && t[first].Is("insert") ? FindTop(t, first, t.Count, "values") : -1;
            if (values < 0) { yield return t; yield break; }
            int i = Next(t, values);
            while (i > 0 && t[i].Op("("))
            {
                int after = Next(t, Close(t, i));
                if (after > 0 && t[after].Op(",")) { i = Next(t, after); continue; }
                if (after > 0 && t[after].Kind == Kind.Word)
                {
                    yield return t.Take(after).ToList();
                    foreach (var rest in SplitAfterValues(t.Skip(after).ToList())) yield return rest;
                    yield break;
                }
                break;
            }
            yield return t;
        }

        // ---------------------------------------------------------------- whole-text rules

        static void Normalize(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i];
                if (k.Kind == Kind.Bracket) t[i] = QuotedName(k.Text);                                  // [Name] -> "name"
                else if (k.Kind == Kind.Quoted) t[i] = QuotedName(k.Text.Substring(1, k.Text.Length - 2).Replace("\"\"", "\""));
                else if (k.Kind == Kind.Word && PgOnlyReserved.Contains(k.Lower)) t[i] = QuotedName(k.Text);
                else if (k.Kind == Kind.Str && PrevTok(t, i).Is("as"))                                  // AS 'Alias'
                    t[i] = QuotedName(k.Text.Substring(1, k.Text.Length - 2).Replace("''", "'"));
            }
            for (int i = 0; i < t.Count; i++)
            {
                // dbo.x -> x; db.dbo.x, server.db.dbo.x, db..x -> public.x (the home database's own; a database made here is a schema of it)
                if (t[i].Ident && t[i].Name == "dbo" && NextTok(t, i).Op("."))
                {
                    int dot = Next(t, i), p = Prev(t, i), dbo = i;
                    while (p >= 0 && t[p].Op(".") && Prev(t, p) >= 0 && t[Prev(t, p)].Ident) { i = Prev(t, p); p = Prev(t, i); }   // server.db.dbo.x too
                    t.RemoveRange(i, dot - i + 1);
                    if (i < dbo) t.InsertRange(i, Tokenize("public."));
                    i--;
                }
                else if (t[i].Ident && i + 2 < t.Count && t[i + 1].Op(".") && t[i + 2].Op(".")) { t.RemoveRange(i, 3); t.InsertRange(i, Tokenize("public.")); i--; }
                // ODBC literals {ts '..'}, {d '..'}, {t '..'} -> CAST('..' AS timestamp / date / time)
                else if (t[i].Op("{") && NextTok(t, i).IsAny(Set("ts d t")) && Next(t, Next(t, i)) is int v && v > 0 && t[v].Kind == Kind.Str && NextTok(t, v).Op("}"))
                    Splice(t, i, Next(t, v), "CAST(" + t[v].Text + " AS " + (NextTok(t, i).Is("d") ? "date" : NextTok(t, i).Is("t") ? "time" : "timestamp") + ")");
                // x + + 'text' (unary plus, which SQL Server takes on a string too): the second + goes
                else if (t[i].Op("+") && Prev(t, i) >= 0 && t[Prev(t, i)].Op("+")) { t.RemoveAt(i); i--; }
                // table hints: WITH (NOLOCK), (NOLOCK), WITH (ROWLOCK, UPDLOCK), WITH (INDEX(ix))
                else if (t[i].Op("(") && IsHintList(t, i))
                {
                    int end = Close(t, i), st = i, p = Prev(t, i);
                    if (p >= 0 && t[p].Is("with")) st = p;
                    else if (p < 0 || !(t[p].Ident || t[p].Op(")"))) continue;
                    t.RemoveRange(st, end - st + 1); i = st - 1;
                }
            }
        }

        static bool IsHintList(List<Tok> t, int open)
        {
            int end = Close(t, open); bool any = false;
            for (int i = open + 1; i < end; i++)
            {
                var k = t[i];
                if (!k.Sig || k.Op(",")) continue;
                if (k.IsAny(Hints)) { any = true; if (k.Is("index")) { int j = Next(t, i); if (j > 0 && t[j].Op("(")) i = Close(t, j); else if (j > 0 && t[j].Op("=")) i = Next(t, j); } continue; }
                return false;
            }
            return any;
        }

        // ---------------------------------------------------------------- statement rules

        static string TranslateStatement(List<Tok> t)
        {
            var prefix = SetOptions(t);
            if (!t.Any(k => k.Sig)) return prefix.TrimEnd().TrimEnd(';');
            var split = SplitAfterValues(t).ToList();
            if (split.Count > 1) return prefix + string.Join(";\n", split.Select(TranslateStatement));
            var first = t.First(k => k.Sig);
            var sig = t.Where(k => k.Sig).ToList();
            if (sig.Count > 4 && first.Is("alter") && sig[3].Is("check") && sig[4].Is("constraint")) return prefix.TrimEnd().TrimEnd(';');   // ALTER TABLE t CHECK CONSTRAINT c: it is on
            var comment = ExtendedProperty(t, first);
            if (comment != null) return prefix + comment;
            var call = ProcedureCall(t, first);
            if (call != null) return prefix + call;
            for (int i = 0; i < t.Count; i++)    // BEGIN/COMMIT/ROLLBACK TRAN
                if (t[i].Is("tran") && PrevTok(t, i).IsAny(Set("begin commit rollback"))) t[i] = new Tok(Kind.Word, "TRANSACTION");
            if (sig.Count > 2 && first.Is("create") && sig[1].Is("database")) return prefix + "CREATE SCHEMA " + sig[2].Text;   // a database made here: a schema of the home database (SqlServerConnection)
            if (first.Is("create") || first.Is("alter")) Ddl(t);
            TempTables(t, first);
            if (first.Is("update")) t = Update(t);
            else if (first.Is("delete")) t = Delete(t);
            else if (first.Is("insert") && !NextTok(t, t.IndexOf(first)).Is("into")) t.Insert(t.IndexOf(first) + 1, new Tok(Kind.Word, " INTO"));
            Apply(t);
            Functions(t);
            Selects(t);
            OrderBy(t);
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Is("like")) LikePattern(t, i);
                else if (t[i].Kind == Kind.Str && t[i].Text == "''" && (Comparison(PrevTok(t, i)) || Comparison(NextTok(t, i))))
                    t[i] = new Tok(Kind.Str, "''::text");                                              // a date = '' is 1900-01-01 (setup.sql)
                else if (t[i].Ident && t[i].Name == "table_schema" && !PrevTok(t, i).Op(".") && Comparison(NextTok(t, i)))
                    t[i] = new Tok(Kind.Word, "(CASE WHEN table_schema = current_schema() THEN 'dbo' ELSE table_schema END)");   // INFORMATION_SCHEMA: the current schema is SQL Server's dbo
                else if (t[i].Ident && t[i].Name == "view_definition" && !PrevTok(t, i).Op("."))                // INFORMATION_SCHEMA.VIEWS: the text the view was made with (its comment)
                    t[i] = new Tok(Kind.Word, "coalesce(obj_description(format('%I.%I', table_schema, table_name)::regclass, 'pg_class'), view_definition)" +
                                              ((PrevTok(t, i).Is("select") || PrevTok(t, i).Op(",")) && !NextTok(t, i).Is("as") ? " AS view_definition" : ""));
                else if (t[i].Ident && t[i].Name == "table_catalog" && !PrevTok(t, i).Op(".") && Comparison(NextTok(t, i)))
                    t[i] = new Tok(Kind.Word, "(CASE WHEN table_schema = current_schema() AND table_schema <> 'public' THEN table_schema ELSE table_catalog END) COLLATE ci");   // a database made here is its schema (its name without case, as SQL Server's)
            }
            return prefix + Emit(t);
        }

        /// <summary>OUTER APPLY x a -> LEFT JOIN LATERAL x a ON TRUE; CROSS APPLY x a -> CROSS JOIN LATERAL x a (x a subquery or a function).</summary>
        static void Apply(List<Tok> t)
        {
            for (int i = t.Count - 1; i >= 0; i--)
            {
                int w = Prev(t, i);
                if (!t[i].Is("apply") || w < 0 || !(t[w].Is("outer") || t[w].Is("cross"))) continue;
                if (t[w].Is("outer"))
                {
                    int e = Next(t, i);                                                                // (subquery) or [schema.]function(..)
                    while (e > 0 && t[e].Ident) e = NextTok(t, e).Op(".") ? Next(t, Next(t, e)) : Next(t, e);
                    if (e < 0 || !t[e].Op("(")) continue;
                    e = Close(t, e);
                    int a = Next(t, e);
                    if (a > 0 && t[a].Is("as")) a = Next(t, a);
                    if (a > 0 && t[a].Ident && !t[a].IsAny(NotAlias)) e = a;                        // its alias
                    t.InsertRange(e + 1, Tokenize(" ON TRUE"));
                }
                Splice(t, w, i, t[w].Is("outer") ? "LEFT JOIN LATERAL" : "CROSS JOIN LATERAL");
            }
        }

        static bool Comparison(Tok k) => k.Kind == Kind.Op && (k.Text == "=" || k.Text == "<>" || k.Text == "!=" || k.Text == "<" || k.Text == ">" || k.Text == "<=" || k.Text == ">=");

        /// <summary>
        /// LIKE -> ILIKE (SQL Server's default collation ignores case), its pattern's first term with the collation "C":
        /// text columns compare without case through a collation on which PostgreSQL refuses pattern matching.
        /// </summary>
        static void LikePattern(List<Tok> t, int like)
        {
            t[like] = new Tok(Kind.Word, "ILIKE");
            int p = Next(t, like);
            if (p < 0) return;
            int end = p;
            if (t[p].Op("(")) end = Close(t, p);
            else if (t[p].Is("case"))                                                                  // LIKE CASE .. END
            {
                for (int depth = 0; end < t.Count; end++)
                    if (t[end].Is("case")) depth++;
                    else if (t[end].Is("end") && --depth == 0) break;
                if (end >= t.Count) return;
            }
            else if (t[p].Ident)
            {
                while (NextTok(t, end).Op(".") && Next(t, Next(t, end)) > 0 && t[Next(t, Next(t, end))].Ident) end = Next(t, Next(t, end));
                if (NextTok(t, end).Op("(")) end = Close(t, Next(t, end));
            }
            else if (!(t[p].Kind == Kind.Str || t[p].Kind == Kind.Var || t[p].Kind == Kind.Num)) return;
            t.Insert(end + 1, new Tok(Kind.Word, " COLLATE \"C\""));
        }

        static readonly HashSet<string> StatementWords = Set(
            "select insert update delete with create alter drop set begin commit rollback truncate declare if while " +
            "grant revoke values print return use merge save end else go");

        /// <summary>
        /// A stored procedure run with positional values, <c>EXEC name v1, v2</c> or a bare <c>name v1, v2</c> at the
        /// start of a batch: <c>SELECT * FROM name(v1, v2)</c>, the procedure being a function of the database.
        /// </summary>
        static string ProcedureCall(List<Tok> t, Tok first)
        {
            int i = t.IndexOf(first);
            if (first.Is("exec") || first.Is("execute")) i = Next(t, i);
            else if (first.Kind != Kind.Word || StatementWords.Contains(first.Lower)) return null;
            if (i < 0 || !t[i].Ident) return null;
            int after = Next(t, i);
            if (after >= 0 && !(t[after].Kind == Kind.Str || t[after].Kind == Kind.Num || t[after].Op("-") || t[after].Kind == Kind.Var)) return null;
            var args = after < 0 ? new List<Tok>() : t.Skip(after).ToList();
            Functions(args);
            return "SELECT * FROM " + Emit(new[] { t[i] }) + "(" + Emit(args).Trim() + ")";
        }

        /// <summary>EXEC sys.sp_addextendedproperty @name=.., @value=v, @level1name=t[, @level2type='COLUMN', @level2name=c] -> COMMENT ON.</summary>
        static string ExtendedProperty(List<Tok> t, Tok first)
        {
            int n = Next(t, t.IndexOf(first));
            if (!(first.Is("exec") || first.Is("execute")) || n < 0) return null;
            if (NextTok(t, n).Op(".")) n = Next(t, Next(t, n));                                        // sys.
            if (n < 0 || !t[n].Is("sp_addextendedproperty")) return null;
            var a = new Dictionary<string, string>();
            foreach (var (from, to) in SplitTop(t, n + 1, t.Count))
            {
                int v = Next(t, from - 1), eq = v < 0 ? -1 : Next(t, v);
                if (eq > 0 && eq < to && t[eq].Op("=")) a[t[v].Lower.TrimStart('@')] = Emit(t, eq + 1, to).Trim();
            }
            string Name(string k) => a.TryGetValue(k, out var x) ? QuotedName(x.Trim('\'')).Text : "";
            bool column = a.TryGetValue("level2type", out var l2) && l2.Trim('\'').Equals("column", StringComparison.OrdinalIgnoreCase);
            return "COMMENT ON " + (column ? "COLUMN " + Name("level1name") + "." + Name("level2name") : "TABLE " + Name("level1name")) + " IS " + a["value"];
        }

        /// <summary>Whether the text is one stored procedure call (see <see cref="ProcedureCall"/>).</summary>
        public static bool IsProcedureCall(string sql)
        {
            if (string.IsNullOrWhiteSpace(sql)) return false;
            var toks = Tokenize(sql);
            Normalize(toks);
            var statements = SplitStatements(toks).Where(st => st.Any(k => k.Sig)).ToList();
            return statements.Count == 1 && ProcedureCall(statements[0], statements[0].First(k => k.Sig)) != null;
        }

        /// <summary>Drops SET NOCOUNT ON and its kind; SET DATEFORMAT becomes DateStyle.</summary>
        static string SetOptions(List<Tok> t)
        {
            var prefix = "";
            while (true)
            {
                int a = Next(t, -1);
                if (a < 0 || !t[a].Is("set")) return prefix;
                int b = Next(t, a); if (b < 0) return prefix;
                var opt = t[b].Lower; int end;
                if (OnOffOptions.Contains(opt)) end = Next(t, b);
                else if (opt == "identity_insert") end = Next(t, Next(t, b));
                else if (opt == "dateformat")
                {
                    end = Next(t, b);
                    var f = end < 0 ? "mdy" : t[end].Name.Trim('\'').ToLowerInvariant();
                    prefix += "SET DateStyle TO 'ISO, " + (f.StartsWith("d") ? "DMY" : f.StartsWith("y") ? "YMD" : "MDY") + "';\n";
                }
                else if (opt == "transaction")
                {
                    end = Next(t, Next(t, Next(t, b)));                 // TRANSACTION ISOLATION LEVEL x
                    if (end > 0 && (t[end].Is("read") || t[end].Is("repeatable"))) end = Next(t, end);
                }
                else return prefix;
                if (end < 0) end = t.Count - 1;
                t.RemoveRange(0, end + 1);
            }
        }

        /// <summary>CREATE/ALTER TABLE: T-SQL types, IDENTITY, CLUSTERED, ON [PRIMARY], index options.</summary>
        static void Ddl(List<Tok> t)
        {
            for (int i = t.Count - 1; i >= 0; i--)
            {
                var k = t[i];
                if (k.Ident && (TsqlOnlyTypes.Contains(k.Name) || PlainTypes.Contains(k.Name)) && PrevTok(t, i).Ident && !PrevTok(t, i).Is("constraint"))
                {
                    t[i] = new Tok(Kind.Word, k.Name);                                                 // [int] -> int
                    int end = i, p = Next(t, i);
                    if (p > 0 && t[p].Op("(")) end = Close(t, p);
                    Splice(t, i, end, MapType(Emit(t, i, end + 1)));
                }
                else if (k.Is("identity"))
                {
                    int end = i, p = Next(t, i);
                    if (p > 0 && t[p].Op("(")) end = Close(t, p);
                    Splice(t, i, end, "GENERATED BY DEFAULT AS IDENTITY");
                }
                else if (k.Is("clustered") || k.Is("nonclustered")) t.RemoveAt(i);
                else if (k.Is("with") && NextTok(t, i).IsAny(Set("check nocheck")) && NextTok(t, Next(t, i)).Is("add"))
                    t.RemoveRange(i, Next(t, i) - i + 1);                                              // ALTER TABLE t WITH CHECK ADD ..
                else if (k.Is("constraint") && PrevTok(t, i).Is("add") && NextTok(t, Next(t, i)).Is("default") && FindTop(t, i, t.Count, "for") is int f && f > 0)
                {                                                                                      // ADD CONSTRAINT df DEFAULT (v) FOR c
                    int add = Prev(t, i), d = Next(t, Next(t, i));
                    Splice(t, add, Next(t, f), "ALTER COLUMN " + NextTok(t, f).Text + " SET " + Emit(t, d, f).Trim());
                    i = add;
                }
                else if (k.Is("constraint") && !PrevTok(t, i).Op(",") && !PrevTok(t, i).Op("(") && !PrevTok(t, i).Is("add") && ColumnList(t, Next(t, Next(t, i))))
                    t.Insert(i, new Tok(Kind.Op, ", "));                                               // col type NULL CONSTRAINT pk PRIMARY KEY (..): a table constraint
                else if ((k.Is("on") || k.Is("textimage_on")) && NextTok(t, i).Ident && NextTok(t, i).Name == "primary")
                    t.RemoveRange(i, Next(t, i) - i + 1);
                else if (k.Is("with") && NextTok(t, i).Op("(") && Emit(t, i, Close(t, Next(t, i))).ToLowerInvariant().Contains("pad_index"))
                    t.RemoveRange(i, Close(t, Next(t, i)) - i + 1);
                else if ((k.Is("asc") || k.Is("desc")) && t.Take(i).Any(x => x.Is("key") || x.Is("unique")) && !t.Any(x => x.Is("index")))
                    t.RemoveAt(i);                                                                     // PRIMARY KEY (id ASC)
            }
        }

        /// <summary>PRIMARY KEY (..), UNIQUE (..), FOREIGN KEY (..) at <paramref name="kw"/>: a constraint with its column list.</summary>
        static bool ColumnList(List<Tok> t, int kw) =>
            kw > 0 && t[kw].IsAny(Set("primary unique foreign")) && NextTok(t, t[kw].Is("unique") ? kw : Next(t, kw)).Op("(");

        static string MapType(string type)
        {
            var m = Regex.Match(type.Trim(), @"^(\w+)\s*(\(.*\))?$", RegexOptions.Singleline);
            if (!m.Success) return type;
            string name = m.Groups[1].Value.ToLowerInvariant(), args = Regex.Replace(m.Groups[2].Value, @"\s", "");
            bool max = args.Equals("(max)", StringComparison.OrdinalIgnoreCase);
            switch (name)
            {
                case "nvarchar": case "varchar": return max ? "text" : "varchar" + args;
                case "nchar": case "char": return "char" + args;
                case "ntext": return "text";
                case "datetime": case "datetime2": case "smalldatetime": return "timestamp";
                case "datetimeoffset": return "timestamptz";
                case "tinyint": return "smallint";
                case "money": case "smallmoney": return "numeric(19,4)";
                case "uniqueidentifier": return "uuid";
                case "image": case "varbinary": case "binary": return "bytea";
                case "bit": return "boolean";
                case "sysname": return "varchar(128)";
                case "sql_variant": return "text";
                default: return type.Trim();
            }
        }

        /// <summary>#tmp -> tmp; SELECT ... INTO #tmp -> INTO TEMP tmp; CREATE TABLE #tmp -> CREATE TEMP TABLE tmp.</summary>
        static void TempTables(List<Tok> t, Tok first)
        {
            for (int i = t.Count - 1; i >= 0; i--)
            {
                if (t[i].Kind != Kind.Word || !t[i].Text.StartsWith("#")) continue;
                t[i] = new Tok(Kind.Word, t[i].Text.TrimStart('#'));
                int p = Prev(t, i);
                if (p < 0) continue;
                if (t[p].Is("into") && (first.Is("select") || first.Is("with"))) t.Insert(i, new Tok(Kind.Word, "TEMP "));
                else if (t[p].Is("table") && PrevTok(t, p).Is("create")) t.Insert(p, new Tok(Kind.Word, "TEMP "));
            }
        }

        // ---------------------------------------------------------------- UPDATE / DELETE with joins

        sealed class Source
        {
            public int Start, End, JoinStart, OnStart = -1, OnEnd = -1;   // JoinStart: the "," or INNER/LEFT.. JOIN before it
            public string Name, Alias, NameText, Kind;                     // Kind: first, comma, inner, outer, cross
        }

        /// <summary>The table sources of a FROM clause [from, to): names, aliases, joins and ON ranges.</summary>
        static List<Source> ParseSources(List<Tok> t, int from, int to)
        {
            var r = new List<Source>(); int i = from, joinStart = from; string kind = "first";
            while (i < to)
            {
                int a = Next(t, i - 1); if (a < 0 || a >= to) break;
                var s = new Source { Start = a, Kind = kind, JoinStart = joinStart }; int j;
                if (t[a].Op("(")) { j = Close(t, a) + 1; }
                else
                {
                    j = a + 1;
                    while (j + 1 < to && t[j].Op(".") && t[j + 1].Ident) j += 2;
                    s.Name = string.Join(".", t.Skip(a).Take(j - a).Where(x => x.Ident).Select(x => x.Name));
                    s.NameText = Emit(t, a, j);
                }
                s.End = j;
                int n = Next(t, j - 1);
                if (n >= 0 && n < to && t[n].Is("as")) n = Next(t, n);
                if (n >= 0 && n < to && t[n].Ident && !t[n].IsAny(NotAlias)) { s.Alias = t[n].Name; s.End = n + 1; }
                r.Add(s);
                n = Next(t, s.End - 1);
                if (n >= 0 && n < to && t[n].Is("on")) s.OnStart = n + 1;
                // find where the next source begins: a comma or [INNER|LEFT [OUTER]|..] JOIN / APPLY
                int depth = 0, b = -1;
                for (int k = s.End; k < to && b < 0; k++)
                {
                    if (t[k].Op("(")) depth++; else if (t[k].Op(")")) depth--;
                    else if (depth == 0 && (t[k].Op(",") || (t[k].IsAny(JoinWords) && !NextTok(t, k).Op("(")))) b = k;
                }
                if (s.OnStart >= 0) s.OnEnd = b < 0 ? to : b;
                if (b < 0) break;
                joinStart = b;
                if (t[b].Op(",")) { kind = "comma"; i = b + 1; continue; }
                int w = b; var words = new List<string>();
                while (w < to && t[w].Kind != Kind.Op && !t[w].Is("join") && !t[w].Is("apply")) { if (t[w].Sig) words.Add(t[w].Lower); w++; }
                kind = words.Contains("cross") ? "cross" : words.Any(x => x == "left" || x == "right" || x == "full" || x == "outer") ? "outer" : "inner";
                i = w + 1;
            }
            return r;
        }

        static bool Matches(Source s, string target) =>
            s.Alias != null ? s.Alias == target : s.Name != null && (s.Name == target || s.Name.EndsWith("." + target));

        static string Target(List<Tok> t, int from, int to) =>
            string.Join(".", t.Skip(from).Take(to - from).Where(x => x.Ident).Select(x => x.Name));

        static bool References(List<Tok> t, int from, int to, string reference)
        {
            for (int i = from; i < to; i++)
                if (t[i].Ident && t[i].Name == reference && NextTok(t, i).Op(".") && !PrevTok(t, i).Op(".")) return true;
            return false;
        }

        /// <summary>
        /// The FROM clause [from, to) of UPDATE/DELETE rewritten for PostgreSQL, where the target may not be in it again.
        /// An inner-joined target leaves the list and its ON condition goes to WHERE (all of them when the others name the
        /// target, as a list of inner joins may); otherwise (outer joins) the
        /// target's entry is kept as __t and joined back to the target by ctid: __t gives only the ctid and the columns its
        /// joins name, under names of their own, so the target's columns named bare stay the target's (not ambiguous with
        /// __t's). Returns false if the target is not in the list.
        /// </summary>
        static bool RewriteJoin(List<Tok> t, int from, int to, string target, out string pgTarget, out string region, out string extraWhere)
        {
            var srcs = ParseSources(t, from, to);
            var m = srcs.FirstOrDefault(s => s.Alias == target) ?? srcs.FirstOrDefault(s => Matches(s, target) || (s.Name != null && s.Name == target));
            pgTarget = region = extraWhere = null;
            if (m == null || m.Name == null) return false;
            pgTarget = m.NameText.Trim() + (m.Alias != null ? " AS " + m.Alias : "");
            var reference = m.Alias ?? m.Name.Split('.').Last();
            int k = srcs.IndexOf(m);
            if (srcs.Count == 1) { region = ""; return true; }
            // inner join: drop the target from the list
            var joined = k == 0 ? srcs[1] : m;
            if (joined.Kind == "inner" || joined.Kind == "comma")
            {
                string rest, on = joined.OnStart >= 0 ? Emit(t, joined.OnStart, joined.OnEnd).Trim() : null;
                int onFrom = joined.OnStart >= 0 ? Prev(t, joined.OnStart) : -1;           // the ON word
                if (k == 0)
                    rest = Emit(t, joined.Start, onFrom >= 0 ? onFrom : joined.End) + (onFrom >= 0 ? Emit(t, joined.OnEnd, to) : Emit(t, joined.End, to));
                else
                    rest = Emit(t, from, m.JoinStart) + " " + Emit(t, onFrom >= 0 ? joined.OnEnd : m.End, to);
                var restToks = Tokenize(rest);
                if (!References(restToks, 0, restToks.Count, reference))
                {
                    region = rest.Trim(); extraWhere = on;
                    return true;
                }
            }
            // all inner joins: the other sources as a list, every ON condition to WHERE (where the target may be named)
            if (srcs.All(s => s.Kind == "first" || s.Kind == "inner" || s.Kind == "comma"))
            {
                region = string.Join(", ", srcs.Where(s => s != m).Select(s => Emit(t, s.Start, s.End).Trim()));
                var ons = srcs.Where(s => s.OnStart >= 0).Select(s => "(" + Emit(t, s.OnStart, s.OnEnd).Trim() + ")").ToList();
                extraWhere = ons.Count > 0 ? string.Join(" AND ", ons) : null;
                return true;
            }
            extraWhere = reference + ".ctid = __t.__ctid";
            var sb = new StringBuilder();
            var cols = new List<string>();
            for (int i = from; i < to; i++)
            {
                if (i == m.Start) { sb.Append("\u0001"); i = m.End - 1; continue; }
                if (t[i].Ident && t[i].Name == reference && NextTok(t, i).Op(".") && !PrevTok(t, i).Op("."))
                {
                    int c = Next(t, Next(t, i));
                    if (c < 0 || t[c].Kind != Kind.Word) { sb.Append("__t"); continue; }
                    if (!cols.Contains(t[c].Lower)) cols.Add(t[c].Lower);
                    sb.Append("__t.__t_" + t[c].Lower); i = c;
                }
                else sb.Append(t[i].Text);
            }
            region = sb.ToString().Trim().Replace("\u0001", "(SELECT ctid AS __ctid" + string.Concat(cols.Select(x => ", " + x + " AS __t_" + x)) +
                                                    " FROM " + m.NameText.Trim() + ") AS __t");
            return true;
        }

        /// <summary>
        /// FROM (a INNER JOIN b ON ..) INNER JOIN c ON .. -> FROM a INNER JOIN b ON .. INNER JOIN c ON ..: a leading
        /// parenthesized join group is the same left-deep join without its parentheses, so the target inside it can be found.
        /// </summary>
        static List<Tok> FlattenLeadingJoins(List<Tok> t, int from)
        {
            for (int a = Next(t, from); a >= 0 && t[a].Op("("); a = Next(t, from))
            {
                int close = Close(t, a), depth = 0; bool join = false;
                for (int k = a + 1; k < close && !join; k++)
                {
                    if (t[k].Op("(")) depth++; else if (t[k].Op(")")) depth--;
                    else if (depth == 0 && t[k].Is("join")) join = true;
                }
                if (!join) break;
                t = new List<Tok>(t); t.RemoveAt(close); t.RemoveAt(a);
            }
            return t;
        }

        static string WhereClause(List<Tok> t, int where, string extra)
        {
            var w = where < 0 ? "" : Emit(t, where + 1, t.Count).Trim();
            if (extra == null) return w.Length == 0 ? "" : " WHERE " + w;
            return " WHERE " + (w.Length == 0 ? extra : "(" + extra + ") AND (" + w + "\n)");
        }

        /// <summary>UPDATE a SET a.x = b.y FROM t a INNER JOIN u b ON ... WHERE ... -> PostgreSQL UPDATE ... FROM.</summary>
        static List<Tok> Update(List<Tok> t)
        {
            int u = Next(t, -1), set = FindTop(t, u + 1, t.Count, "set");
            if (set < 0) return t;
            int from = FindTop(t, set + 1, t.Count, "from");
            if (from >= 0) t = FlattenLeadingJoins(t, from);
            int where = FindTop(t, (from >= 0 ? from : set) + 1, t.Count, "where");
            int setEnd = from >= 0 ? from : where >= 0 ? where : t.Count;
            // SET a.col = ... -> SET col = ...
            var items = SplitTop(t, set + 1, setEnd).Select(r =>
            {
                int a = Next(t, r.from - 1), b = Next(t, a), c = Next(t, b);
                if (a >= 0 && a < r.to && t[a].Ident && b > 0 && t[b].Op(".") && c > 0 && t[c].Ident && NextTok(t, c).Op("="))
                    return " " + Emit(t, c, r.to).Trim();
                return Emit(t, r.from, r.to);
            });
            var setText = string.Join(",", items).TrimEnd();
            var target = Target(t, u + 1, set);
            string sql;
            if (from < 0) sql = "UPDATE " + Emit(t, u + 1, set).Trim() + " SET " + setText.Trim() + WhereClause(t, where, null);
            else
            {
                int fromEnd = where >= 0 ? where : t.Count;
                if (!RewriteJoin(t, from + 1, fromEnd, target, out var pgTarget, out var region, out var extra))
                    sql = "UPDATE " + Emit(t, u + 1, set).Trim() + " SET " + setText.Trim() + " FROM " + Emit(t, from + 1, fromEnd).Trim() + WhereClause(t, where, null);
                else
                    sql = "UPDATE " + pgTarget + " SET " + setText.Trim() + (region.Length > 0 ? " FROM " + region : "") + WhereClause(t, where, extra);
            }
            return Tokenize(Emit(t, 0, u) + sql);
        }

        /// <summary>DELETE t FROM t INNER JOIN u ... / DELETE FROM t FROM t JOIN ... -> DELETE FROM t USING ...; DELETE t WHERE -> DELETE FROM t WHERE.</summary>
        static List<Tok> Delete(List<Tok> t)
        {
            int d = Next(t, -1), a = Next(t, d);
            if (a < 0) return t;
            if (t[a].Is("from")) a = Next(t, a);
            if (a < 0 || t[a].Is("top")) return t;
            int from = FindTop(t, a, t.Count, "from");
            if (from >= 0) t = FlattenLeadingJoins(t, from);
            int where = FindTop(t, a, t.Count, "where");
            if (from >= 0 && where >= 0 && where < from) from = -1;
            int targetEnd = from >= 0 ? from : where >= 0 ? where : t.Count;
            string sql;
            if (from < 0) sql = "DELETE FROM " + Emit(t, a, t.Count).Trim();
            else
            {
                var target = Target(t, a, targetEnd);
                int fromEnd = where >= 0 ? where : t.Count;
                if (!RewriteJoin(t, from + 1, fromEnd, target, out var pgTarget, out var region, out var extra))
                    sql = "DELETE FROM " + Emit(t, a, targetEnd).Trim() + " USING " + Emit(t, from + 1, fromEnd).Trim() + WhereClause(t, where, null);
                else
                    sql = "DELETE FROM " + pgTarget + (region.Length > 0 ? " USING " + region : "") + WhereClause(t, where, extra);
            }
            return Tokenize(Emit(t, 0, d) + sql);
        }

        // ---------------------------------------------------------------- functions

        static void Functions(List<Tok> t)
        {
            bool ddl = NextTok(t, -1).Is("create") || NextTok(t, -1).Is("alter");
            for (int i = t.Count - 1; i >= 0; i--)
            {
                var k = t[i];
                if (k.Kind == Kind.Var && (k.Lower == "@@identity")) { t[i] = new Tok(Kind.Word, "lastval()"); continue; }
                if (k.Kind != Kind.Word) continue;
                int p = Next(t, i);
                if (p < 0 || !t[p].Op("(")) continue;
                int c = Close(t, p);
                var name = k.Lower;
                if (name == "isnull")    // ISNULL(x, ''): '' is x's blank (setup.sql), 1900-01-01 for a date
                {
                    var ia = SplitTop(t, p + 1, c).Select(r => Emit(t, r.from, r.to).Trim()).ToList();
                    if (ia.Count == 2 && ia[1] == "''" && !ia[0].StartsWith("'")) { Splice(t, i, c, "coalesce(" + ia[0] + ", mssql_blank(" + ia[0] + "))"); continue; }
                }
                if (Renames.TryGetValue(name, out var pg)) { t[i] = new Tok(Kind.Word, pg); continue; }
                switch (name)
                {
                    case "newid": Splice(t, i, c, "gen_random_uuid()"); break;
                    case "scope_identity": case "ident_current": Splice(t, i, c, "lastval()"); break;
                    case "dateadd": case "datediff": case "datepart": case "datename":
                        int a = Next(t, p);
                        if (a > 0 && t[a].Kind == Kind.Word) t[a] = new Tok(Kind.Str, "'" + t[a].Lower + "'");
                        break;
                    case "convert":
                    {
                        var args = SplitTop(t, p + 1, c).Select(r => Emit(t, r.from, r.to).Trim()).ToList();
                        if (args.Count < 2) break;
                        var type = MapType(args[0]); var low = type.ToLowerInvariant();
                        string expr = args[1];
                        if (args.Count > 2 && Regex.IsMatch(low, @"^(var)?char|^text"))
                            expr = "mssql_format(" + expr + ", " + args[2] + ")";
                        else if (args.Count > 2 && Regex.IsMatch(low, @"^(timestamp|date)"))
                            expr = "mssql_todate(" + expr + ", " + args[2] + ")";
                        Splice(t, i, c, "CAST(" + expr + " AS " + type + ")");
                        break;
                    }
                    case "cast":
                    {
                        int @as = FindTop(t, p + 1, c, "as");
                        if (@as > 0) Splice(t, @as + 1, c - 1, " " + MapType(Emit(t, @as + 1, c)));
                        break;
                    }
                    case "iif":
                    {
                        var args = SplitTop(t, p + 1, c).Select(r => Emit(t, r.from, r.to).Trim()).ToList();
                        if (args.Count == 3) Splice(t, i, c, "CASE WHEN " + args[0] + " THEN " + args[1] + " ELSE " + args[2] + " END");
                        break;
                    }
                    case "char": case "nchar":
                        var before = PrevTok(t, i);
                        bool typePos = ddl || before.Is("as") || (before.Op("(") && PrevTok(t, Prev(t, i)).Is("convert"));
                        if (!typePos) t[i] = new Tok(Kind.Word, "chr");
                        break;
                }
            }
        }

        // ---------------------------------------------------------------- SELECT: TOP and "alias = expr"

        static void Selects(List<Tok> t)
        {
            var selects = Enumerable.Range(0, t.Count).Where(i => t[i].Is("select")).Reverse().ToList();
            foreach (var s in selects)
            {
                int s2 = s, j = Next(t, s);
                if (j < 0) continue;
                if (t[j].Is("distinct") || t[j].Is("all")) j = Next(t, j);
                if (j > 0 && t[j].Is("top"))
                {
                    int k = Next(t, j), end; string n;
                    if (k < 0) continue;
                    if (t[k].Op("(")) { end = Close(t, k); n = Emit(t, k + 1, end).Trim(); }
                    else { end = k; n = t[k].Text; }
                    bool percent = NextTok(t, end).Is("percent");
                    if (percent) end = Next(t, end);
                    if (NextTok(t, end).Is("with") && NextTok(t, Next(t, end)).Is("ties")) end = Next(t, Next(t, end));
                    if (percent && n != "100") continue;                           // TOP n PERCENT: not translated
                    t.RemoveRange(j, end - j + 1);
                    if (!percent)
                    {
                        int scopeEnd = ScopeEnd(t, s);
                        // A branch of a UNION / EXCEPT / INTERSECT: the LIMIT goes inside the branch, in parentheses.
                        int setOp = FindTop(t, s + 1, scopeEnd, "union", "except", "intersect");
                        bool branch = setOp >= 0 || PrevTok(t, s).IsAny(Set("union all except intersect"));
                        int branchEnd = setOp >= 0 ? setOp : scopeEnd, last = Prev(t, branchEnd);
                        t.InsertRange(last + 1, Tokenize(" LIMIT " + n + (branch ? ")" : "")));
                        if (branch) { t.Insert(s, new Tok(Kind.Op, "(")); s2 = s + 1; }
                    }
                }
                Aliases(t, s2);
            }
        }

        /// <summary>ORDER BY x -> x NULLS FIRST, ORDER BY x DESC -> x DESC NULLS LAST: SQL Server sorts NULL lowest.</summary>
        static void OrderBy(List<Tok> t)
        {
            var orders = Enumerable.Range(0, t.Count).Where(i => t[i].Is("order") && NextTok(t, i).Is("by")).Reverse().ToList();
            foreach (var o in orders)
            {
                int start = Next(t, o) + 1, end = ScopeEnd(t, o);
                int stop = FindTop(t, start, end, "limit", "offset", "for", "option", "union", "except", "intersect");
                if (stop >= 0) end = stop;
                var items = SplitTop(t, start, end); items.Reverse();
                foreach (var (from, to) in items)
                {
                    int last = Prev(t, to);
                    if (last < from || t.Skip(from).Take(to - from).Any(k => k.Is("nulls"))) continue;
                    t.InsertRange(last + 1, Tokenize(t[last].Is("desc") ? " NULLS LAST" : " NULLS FIRST"));
                }
            }
        }

        static int ScopeEnd(List<Tok> t, int s)
        {
            int depth = 0;
            for (int i = s + 1; i < t.Count; i++)
            {
                if (t[i].Op("(")) depth++;
                else if (t[i].Op(")") && depth-- == 0) return i;
            }
            return t.Count;
        }

        /// <summary>SELECT Total = SUM(x) -> SELECT SUM(x) AS Total.</summary>
        static void Aliases(List<Tok> t, int s)
        {
            int start = s + 1, end = ScopeEnd(t, s);
            int stop = FindTop(t, start, end, SelectListEnd.ToArray());
            if (stop >= 0) end = stop;
            var items = SplitTop(t, start, end); items.Reverse();
            foreach (var (from, to) in items)
            {
                int a = Next(t, from - 1), b = a < 0 ? -1 : Next(t, a);
                if (a < 0 || b < 0 || b >= to || !t[b].Op("=") || NextTok(t, b).Op("=")) continue;
                if (!(t[a].Ident || t[a].Kind == Kind.Str) || t[a].IsAny(Set("distinct all top case"))) continue;
                var alias = t[a].Kind == Kind.Str ? QuotedName(t[a].Text.Substring(1, t[a].Text.Length - 2)).Text : t[a].Text;
                int last = Prev(t, to);
                t.Insert(last + 1, new Tok(Kind.Word, " AS " + alias));
                t.RemoveRange(a, Next(t, b) - a);
            }
        }
    }
}
