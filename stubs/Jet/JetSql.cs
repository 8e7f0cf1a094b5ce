// Replacement of Jet/OleDb written for this project: translates the Jet SQL the program writes
// into SQLite SQL with the same results, expands the front end's saved parameter queries, binds
// parameters by position as OleDb does, and provides the Jet functions the SQL calls.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace Jet
{
    internal enum K { Ws, Str, Ident, Param, Num, Date, Op }

    internal class Tok
    {
        internal K Kind;
        internal string Text;
        internal Tok(K kind, string text) { Kind = kind; Text = text; }
        internal string Name { get { return Kind == K.Ident && Text.StartsWith("[") ? Text.Substring(1, Text.Length - 2) : Text; } }
        internal bool Is(string s) { return (Kind == K.Ident || Kind == K.Op) && string.Equals(Text, s, StringComparison.OrdinalIgnoreCase); }
    }

    internal static class JetSql
    {
        internal static List<Tok> Tokenize(string sql)
        {
            var l = new List<Tok>();
            int i = 0, n = sql.Length;
            while (i < n)
            {
                char c = sql[i];
                int j = i + 1;
                if (char.IsWhiteSpace(c))
                {
                    while (j < n && char.IsWhiteSpace(sql[j])) j++;
                    l.Add(new Tok(K.Ws, " "));
                }
                else if (c == '/' && j < n && sql[j] == '*')
                {
                    j = sql.IndexOf("*/", j + 1, StringComparison.Ordinal);
                    j = j < 0 ? n : j + 2;
                    l.Add(new Tok(K.Ws, " "));
                }
                else if (c == '\'' || c == '"')
                {
                    var s = new StringBuilder();
                    while (j < n && (sql[j] != c || (j + 1 < n && sql[j + 1] == c)))
                    {
                        if (sql[j] == c) j++;
                        s.Append(sql[j] == '\'' ? "''" : sql[j].ToString());
                        j++;
                    }
                    j++;
                    // Jet takes "text" as a string, as 'text'
                    l.Add(new Tok(K.Str, "'" + s + "'"));
                }
                else if (c == '[' || c == '#')
                {
                    j = sql.IndexOf(c == '[' ? ']' : '#', j);
                    j = j < 0 ? n : j + 1;
                    l.Add(new Tok(c == '[' ? K.Ident : K.Date, sql.Substring(i, j - i)));
                }
                else if (c == '@' || c == '?')
                {
                    while (c == '@' && j < n && (char.IsLetterOrDigit(sql[j]) || sql[j] == '_')) j++;
                    l.Add(new Tok(K.Param, c == '?' ? "?" + l.Count : sql.Substring(i, j - i)));
                }
                else if (char.IsDigit(c))
                {
                    while (j < n && (char.IsDigit(sql[j]) || sql[j] == '.')) j++;
                    l.Add(new Tok(K.Num, sql.Substring(i, j - i)));
                }
                else if (char.IsLetter(c) || c == '_')
                {
                    while (j < n && (char.IsLetterOrDigit(sql[j]) || sql[j] == '_')) j++;
                    l.Add(new Tok(K.Ident, sql.Substring(i, j - i)));
                }
                else
                {
                    if (j < n && (sql.Substring(i, 2) == "<=" || sql.Substring(i, 2) == ">=" || sql.Substring(i, 2) == "<>" || sql.Substring(i, 2) == "||")) j++;
                    l.Add(new Tok(K.Op, sql.Substring(i, j - i)));
                }
                i = j;
            }
            return l;
        }

        // A saved query as the front end keeps it: CREATE VIEW name AS /* PARAMETERS p1 Type, ...; */ SELECT ...
        internal static KeyValuePair<string[], string> SavedQuery(string createView)
        {
            Match m = Regex.Match(createView, @"^\s*CREATE\s+VIEW\s+(""[^""]+""|\[[^\]]+\]|\S+)\s+AS\s+(.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            string body = m.Groups[2].Value;
            Match p = Regex.Match(body, @"PARAMETERS\s+([^;]*);", RegexOptions.IgnoreCase);
            var pars = new List<string>();
            if (p.Success)
                foreach (string d in p.Groups[1].Value.Split(','))
                    pars.Add(d.Trim());
            return new KeyValuePair<string[], string>(pars.ToArray(), body);
        }

        static int Next(List<Tok> t, int i, int dir = 1)
        {
            for (i += dir; i >= 0 && i < t.Count; i += dir)
                if (t[i].Kind != K.Ws) return i;
            return -1;
        }

        static bool At(List<Tok> t, int i, string s) { return i >= 0 && i < t.Count && t[i].Is(s); }

        static readonly HashSet<string> Keywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "WHERE", "GROUP", "ORDER", "INNER", "LEFT", "RIGHT", "JOIN", "ON", "UNION", "HAVING", "SET", "FROM" };

        // Replaces each saved query named in FROM by its SQL in parentheses, its parameters marked
        // by name. A saved query named without an alias keeps the name of the table its fields
        // come from (the first table of its own FROM), so "Buchungen.Konto1" reads a field of
        // vBuchungenAlle.
        static List<Tok> Expand(JetDb db, List<Tok> t, List<string> declared, int depth)
        {
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                KeyValuePair<string[], string> q;
                if (t[i].Kind != K.Ident || !db.Queries.TryGetValue(t[i].Name, out q)
                    || At(t, Next(t, i, -1), ".") || At(t, Next(t, i), ".") || At(t, Next(t, i), "("))
                {
                    o.Add(t[i]);
                    continue;
                }
                if (depth > 20) throw new InvalidOperationException("Zirkulärer Bezug in Abfrage " + t[i].Name);
                var names = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                foreach (string d in q.Key)
                {
                    string name = d.Split(' ')[0];
                    names.Add(name);
                    if (!declared.Exists(x => string.Equals(x.Split(' ')[0], name, StringComparison.OrdinalIgnoreCase))) declared.Add(d);
                }
                List<Tok> body = Tokenize(q.Value);
                for (int k = 0; k < body.Count; k++)
                    if (body[k].Kind == K.Ident && names.Contains(body[k].Name) && !At(body, Next(body, k, -1), "."))
                        body[k] = new Tok(K.Param, "@" + body[k].Name);
                body = Expand(db, body, declared, depth + 1);
                o.Add(new Tok(K.Op, "("));
                o.AddRange(body);
                o.Add(new Tok(K.Op, ")"));
                int a = Next(t, i);
                if (a < 0 || !(t[a].Is("AS") || (t[a].Kind == K.Ident && !Keywords.Contains(t[a].Text))))
                {
                    o.Add(new Tok(K.Ws, " "));
                    o.Add(new Tok(K.Ident, AliasOf(db, t[i].Name, depth)));
                }
            }
            return o;
        }

        // The first table in the FROM clause of a saved query (through the saved queries it names)
        static string AliasOf(JetDb db, string query, int depth)
        {
            List<Tok> body = Tokenize(db.Queries[query].Value);
            int level = 0;
            for (int i = 0; i < body.Count; i++)
            {
                if (body[i].Is("(")) level++;
                else if (body[i].Is(")")) level--;
                else if (level == 0 && body[i].Is("FROM"))
                {
                    int s = Next(body, i);
                    while (At(body, s, "(")) s = Next(body, s);
                    if (s < 0 || body[s].Kind != K.Ident) break;
                    return db.Queries.ContainsKey(body[s].Name) && depth < 20 ? AliasOf(db, body[s].Name, depth + 1) : body[s].Text;
                }
            }
            return query;
        }

        static string Iso(DateTime d) { return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture); }

        // Wraps tokens [from, to] in fn( ... )
        static void Wrap(List<Tok> t, int from, int to, string fn)
        {
            t.Insert(to + 1, new Tok(K.Op, ")"));
            t.Insert(from, new Tok(K.Op, "("));
            t.Insert(from, new Tok(K.Ident, fn));
        }

        // End of an expression starting at i: the token before the next comma, closing
        // parenthesis or clause keyword at the same depth.
        static int ExprEnd(List<Tok> t, int i)
        {
            int depth = 0, last = i;
            for (; i < t.Count; i++)
            {
                if (t[i].Is("(")) depth++;
                else if (t[i].Is(")")) { if (depth-- == 0) break; }
                else if (depth == 0 && (t[i].Is(",") || t[i].Is("WHERE") || t[i].Is("FROM"))) break;
                if (t[i].Kind != K.Ws) last = i;
            }
            return last;
        }

        static readonly HashSet<string> Bounds = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { ",", "&", "=", "<", ">", "<=", ">=", "<>", "AND", "OR", "NOT", "AS", "SELECT", "FROM", "WHERE", "ON", "WHEN", "THEN", "ELSE", "END", "LIKE", "IS", "BY" };

        // The far end of the operand of t[op] in direction dir (1 right, -1 left)
        static int Operand(List<Tok> t, int op, int dir)
        {
            int depth = 0, last = op;
            for (int i = op + dir; i >= 0 && i < t.Count; i += dir)
            {
                if (t[i].Kind == K.Ws) continue;
                if (t[i].Is(dir > 0 ? "(" : ")")) depth++;
                else if (t[i].Is(dir > 0 ? ")" : "(")) { if (depth-- == 0) break; }
                else if (depth == 0 && (t[i].Kind == K.Op || t[i].Kind == K.Ident) && Bounds.Contains(t[i].Text)) break;
                last = i;
            }
            return last;
        }

        static string Converter(JetDb db, string column)
        {
            return db.DateColumns.Contains(column) ? "CDATE" : db.NumberColumns.Contains(column) ? "CDBL" : null;
        }

        internal static string Translate(JetDb db, string sql, List<string> order)
        {
            List<Tok> t = Tokenize(sql);
            var declared = new List<string>();
            t = Expand(db, t, declared, 0);
            int first = Next(t, -1);

            // ALTER TABLE t ALTER COLUMN id COUNTER(n, 1): the next AutoNumber of t is n
            if (At(t, first, "ALTER"))
            {
                // Only the seed of COUNTER(seed, increment) is read here, and the new sequence
                // value always grows by one, while Jet's COUNTER steps each new AutoNumber by the
                // given increment.
                Match m = Regex.Match(sql, @"ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+\S+\s+COUNTER\s*\(\s*(\d+)", RegexOptions.IgnoreCase);
                if (m.Success)
                    return "DELETE FROM sqlite_sequence WHERE name = '" + m.Groups[1].Value + "'; INSERT INTO sqlite_sequence (name, seq) VALUES ('" + m.Groups[1].Value + "', " + (long.Parse(m.Groups[2].Value) - 1) + ")";
            }

            // DELETE * FROM -> DELETE FROM
            if (At(t, first, "DELETE") && At(t, Next(t, first), "*")) t.RemoveAt(Next(t, first));

            // UPDATE a AS x, b AS y SET x.c = ... WHERE ... -> UPDATE a AS x SET c = ... FROM b AS y WHERE ...
            if (At(t, first, "UPDATE"))
            {
                int set = t.FindIndex(x => x.Is("SET"));
                int comma = -1, depth = 0;
                for (int i = first; i < set; i++)
                {
                    if (t[i].Is("(")) depth++;
                    if (t[i].Is(")")) depth--;
                    if (depth == 0 && t[i].Is(",")) { comma = i; break; }
                }
                for (int i = set; i >= 0 && i < t.Count; i = Next(t, ExprEnd(t, Next(t, i))))
                {
                    if (!At(t, i, ",") && !At(t, i, "SET")) break;
                    int c = Next(t, i);
                    if (c >= 0 && At(t, Next(t, c), ".") && t[c].Kind == K.Ident) t.RemoveRange(c, Next(t, c) - c + 1);
                }
                if (comma > 0)
                {
                    int where = t.FindIndex(set, x => x.Is("WHERE"));
                    var rest = t.GetRange(comma + 1, set - comma - 1);
                    rest.InsertRange(0, new[] { new Tok(K.Ws, " "), new Tok(K.Ident, "FROM") });
                    rest.Add(new Tok(K.Ws, " "));
                    t.InsertRange(where < 0 ? t.Count : where, rest);
                    t.RemoveRange(comma, set - comma);
                    t.Insert(comma, new Tok(K.Ws, " "));
                }
            }

            // INSERT INTO t (c1, ...) VALUES (v1, ...): Jet converts a value for a date or number column
            if (At(t, first, "INSERT"))
            {
                int open = t.FindIndex(x => x.Is("(")), values = t.FindIndex(x => x.Is("VALUES"));
                if (open >= 0 && values > open)
                {
                    var cols = new List<string>();
                    for (int i = open + 1; i < values; i++)
                        if (t[i].Kind == K.Ident) cols.Add(t[i].Name);
                    int v = Next(t, Next(t, values));
                    for (int k = 0; k < cols.Count && v >= 0; k++)
                    {
                        int e = ExprEnd(t, v);
                        string fn = Converter(db, cols[k]);
                        if (fn != null && (t[v].Kind == K.Str || t[v].Kind == K.Param) && e == v) { Wrap(t, v, e, fn); e += 3; }
                        v = Next(t, Next(t, e));
                    }
                }
            }

            // a & b: Jet joins the operands as text in the current culture, Null as ""
            for (int i = t.Count - 1; i >= 0; i--)
            {
                if (!t[i].Is("&")) continue;
                int r = Operand(t, i, 1);
                if (!At(t, Next(t, r), "&")) Wrap(t, Next(t, i), r, "JETTEXT");
                Wrap(t, Operand(t, i, -1), Next(t, i, -1), "JETTEXT");
            }

            for (int i = 0; i < t.Count; i++)
            {
                Tok x = t[i];
                int next = Next(t, i), prev = Next(t, i, -1);
                if (x.Kind == K.Date)
                {
                    DateTime d = DateTime.Parse(x.Text.Trim('#'), CultureInfo.InvariantCulture);
                    t[i] = new Tok(K.Str, "'" + Iso(d) + "'");
                }
                else if (x.Is("&") || (x.Is("+") && ((prev >= 0 && t[prev].Kind == K.Str) || (next >= 0 && t[next].Kind == K.Str))))
                    t[i] = new Tok(K.Op, "||");
                else if (x.Is("Left") && At(t, next, "("))
                    t[i] = new Tok(K.Ident, "\"LEFT\"");
                else if (x.Kind == K.Ident && next >= 0 && Converter(db, x.Name) != null)
                {
                    // Jet compares a date or number column with text by converting the text; a date
                    // matched with LIKE is matched as its text in the current culture
                    if (t[next].Is("LIKE"))
                    {
                        int from = At(t, prev, ".") ? Next(t, prev, -1) : i;
                        Wrap(t, from, i, "CSTR");
                        i += 3;
                        continue;
                    }
                    int v = Next(t, next);
                    if (t[next].Kind == K.Op && Regex.IsMatch(t[next].Text, "^(=|<>|<|>|<=|>=)$") && v >= 0
                        && (t[v].Kind == K.Str || t[v].Kind == K.Param) && !(At(t, Next(t, v), ".")))
                        Wrap(t, v, v, Converter(db, x.Name));
                }
            }

            // Parameters: those of the saved queries first, in their declared order, then the
            // statement's own in order of appearance; each name is one parameter.
            order.AddRange(declared);
            var sb = new StringBuilder();
            foreach (Tok x in t)
            {
                if (x.Kind != K.Param)
                {
                    sb.Append(x.Text);
                    continue;
                }
                string name = x.Text.TrimStart('@');
                int k = order.FindIndex(o => string.Equals(o.Split(' ')[0], name, StringComparison.OrdinalIgnoreCase));
                if (k < 0) order.Add(name);
                sb.Append("@p" + (k < 0 ? order.Count - 1 : k));
            }
            return sb.ToString();
        }

        // A value as SQLite keeps it: dates as ISO text, Yes/No as 1/0, Currency as Double.
        static object Bind(object v, string declaredType, string name)
        {
            if (v == null) throw new InvalidOperationException("Für den Parameter " + name + " wurde kein Wert angegeben.");
            if (v is DBNull) return v;
            string type = (declaredType ?? "").ToUpperInvariant();
            if (type.Length > 0 && type != "TEXT" && v is string && (string)v == "") return DBNull.Value;
            if (type == "DATETIME" || type == "DATE") return Iso(Convert.ToDateTime(v, CultureInfo.CurrentCulture));
            if (type == "LONG" || type == "SHORT" || type == "INTEGER" || type == "BYTE") return Convert.ToInt64(v, CultureInfo.CurrentCulture);
            if (type == "DOUBLE" || type == "CURRENCY" || type == "SINGLE") return Convert.ToDouble(v, CultureInfo.CurrentCulture);
            if (type == "TEXT") return Convert.ToString(v, CultureInfo.CurrentCulture);
            if (v is DateTime) return Iso((DateTime)v);
            if (v is bool) return (bool)v ? 1L : 0L;
            if (v is decimal || v is float) return Convert.ToDouble(v);
            if (v is Enum || v is char) return v is char ? v.ToString() : (object)Convert.ToInt64(v);
            return v;
        }

        internal static SqliteCommand Command(JetDb db, string sql, List<object> values)
        {
            var order = new List<string>();
            var c = db.Conn.CreateCommand();
            c.CommandText = Translate(db, sql, order);
            for (int k = 0; k < order.Count; k++)
            {
                string[] d = order[k].Split(new[] { ' ' }, 2);
                if (k >= values.Count)
                {
                    c.Dispose();
                    throw new InvalidOperationException("Für mindestens einen erforderlichen Parameter wurden keine Werte angegeben. (" + d[0] + ")");
                }
                c.Parameters.AddWithValue("@p" + k, Bind(values[k], d.Length > 1 ? d[1] : null, d[0]));
            }
            return c;
        }

        // ---- Jet functions ----

        internal static void Register()
        {
            foreach (Type f in new[] { typeof(CDateF), typeof(CDblF), typeof(CStrF), typeof(TextF), typeof(LenF), typeof(LeftF), typeof(FormatF), typeof(LikeF) })
                SqliteFunction.RegisterFunction(f);
        }

        static readonly string[] IsoFormats = { "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss" };

        internal static DateTime? ToDate(object v)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime) return (DateTime)v;
            if (v is double || v is long) return DateTime.FromOADate(Convert.ToDouble(v));
            DateTime d;
            string s = Convert.ToString(v).Trim();
            if (DateTime.TryParseExact(s, IsoFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            return DateTime.Parse(s, CultureInfo.CurrentCulture);
        }

        internal static bool IsIsoDate(object v)
        {
            DateTime d;
            return v is string && DateTime.TryParseExact((string)v, IsoFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out d);
        }

        internal static string Str(object v)
        {
            if (v == null || v is DBNull) return null;
            if (IsIsoDate(v))
            {
                DateTime d = ToDate(v).Value;
                return d.TimeOfDay == TimeSpan.Zero ? d.ToString("d", CultureInfo.CurrentCulture) : d.ToString(CultureInfo.CurrentCulture);
            }
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        [SqliteFunction(Name = "CDATE", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CDateF : SqliteFunction
        {
            /// <summary>
            /// Jet's CDate gives a Date/Time value, but here it gives ISO text, which Load
            /// recognises through IsIsoDate and turns back into DateTime only when every value of
            /// the column is such text or Null.
            /// </summary>
            public override object Invoke(object[] a) { DateTime? d = ToDate(a[0]); return d.HasValue ? (object)Iso(d.Value) : DBNull.Value; }
        }

        [SqliteFunction(Name = "CDBL", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CDblF : SqliteFunction
        {
            public override object Invoke(object[] a)
            {
                if (a[0] == null || a[0] is DBNull) return DBNull.Value;
                if (a[0] is string) return double.Parse((string)a[0], NumberStyles.Any, CultureInfo.CurrentCulture);
                return Convert.ToDouble(a[0]);
            }
        }

        [SqliteFunction(Name = "CSTR", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CStrF : SqliteFunction
        {
            public override object Invoke(object[] a) { return (object)Str(a[0]) ?? DBNull.Value; }
        }

        [SqliteFunction(Name = "JETTEXT", Arguments = 1, FuncType = FunctionType.Scalar)]
        class TextF : SqliteFunction
        {
            public override object Invoke(object[] a) { return Str(a[0]) ?? ""; }
        }

        [SqliteFunction(Name = "LEN", Arguments = 1, FuncType = FunctionType.Scalar)]
        class LenF : SqliteFunction
        {
            public override object Invoke(object[] a) { string s = Str(a[0]); return s == null ? (object)DBNull.Value : (long)s.Length; }
        }

        [SqliteFunction(Name = "LEFT", Arguments = 2, FuncType = FunctionType.Scalar)]
        class LeftF : SqliteFunction
        {
            public override object Invoke(object[] a)
            {
                string s = Str(a[0]);
                if (s == null) return DBNull.Value;
                int n = Convert.ToInt32(a[1]);
                return s.Length <= n ? s : s.Substring(0, n);
            }
        }

        // Format(value, "#,##0.00" | "dd.mm.yyyy hh:nn") in the current culture (m month, n minute)
        [SqliteFunction(Name = "FORMAT", Arguments = 2, FuncType = FunctionType.Scalar)]
        class FormatF : SqliteFunction
        {
            public override object Invoke(object[] a)
            {
                if (a[0] == null || a[0] is DBNull) return DBNull.Value;
                string f = Convert.ToString(a[1]);
                // In VBA-style Format, an "m" right after "h" or "hh" shows minutes, but here
                // every "m" becomes a month, so "hh:mm" shows hour and month; only "n" gives
                // minutes.
                if (IsIsoDate(a[0]))
                    return ToDate(a[0]).Value.ToString(f.Replace("m", "M").Replace("n", "m"), CultureInfo.CurrentCulture);
                // Text is returned unchanged here, whereas Jet's Format converts numeric text such
                // as "1234.5" to a number before applying a pattern like "#,##0.00".
                if (a[0] is string) return a[0];
                return Convert.ToDouble(a[0]).ToString(f, CultureInfo.CurrentCulture);
            }
        }

        // LIKE with % and _ as Jet's OLE DB provider takes them, ignoring case of all letters (umlauts too)
        [SqliteFunction(Name = "LIKE", Arguments = 2, FuncType = FunctionType.Scalar)]
        class LikeF : SqliteFunction
        {
            static readonly Dictionary<string, Regex> cache = new Dictionary<string, Regex>();

            public override object Invoke(object[] a)
            {
                if (a[0] == null || a[0] is DBNull || a[1] == null || a[1] is DBNull) return DBNull.Value;
                string p = Convert.ToString(a[0], CultureInfo.CurrentCulture);
                Regex r;
                // Regex.Escape makes "[" a literal character here, so a bracket list such as
                // "[A-C]%", which Jet's LIKE reads as a set of characters, matches only the
                // bracket text itself.
                lock (cache)
                    if (!cache.TryGetValue(p, out r))
                        cache[p] = r = new Regex("^" + Regex.Escape(p).Replace("%", ".*").Replace("_", ".") + "$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
                return r.IsMatch(Str(a[1])) ? 1L : 0L;
            }
        }
    }
}
