// Replacement of DevExpress written for this project (KassenbuchII): a small evaluator of the criteria
// expressions the program's files use (unbound grid columns, the grid's format condition, the
// reports' calculated fields and formatting rules). It knows only what those expressions contain:
// [Field], numbers, 'text', True/False, the operators + * / == > and the functions Round, PadLeft,
// ToStr, Iif, Concat, GetYear, GetMonth, GetDay and Substring. A null or DBNull operand makes an
// arithmetic result null and a comparison false, as in DevExpress.
using System;
using System.Collections.Generic;
using System.Globalization;

namespace DevExpress.XtraGrid
{
    /// <summary>A parsed expression; Evaluate reads the fields through the given function.</summary>
    public sealed class GridExpression
    {
        readonly Func<Func<string, object>, object> root;
        readonly string text;
        int pos;
        static readonly Dictionary<string, GridExpression> cache = new Dictionary<string, GridExpression>();

        public GridExpression(string expression)
        {
            text = expression ?? "";
            root = ParseCompare();
            SkipSpace();
            if (pos < text.Length) throw Error("unexpected '" + text[pos] + "'");
        }

        public object Evaluate(Func<string, object> field) => root(field);

        /// <summary>Evaluates an expression text, parsing each distinct text once.</summary>
        public static object Evaluate(string expression, Func<string, object> field)
        {
            GridExpression e;
            lock (cache)
                if (!cache.TryGetValue(expression, out e)) cache[expression] = e = new GridExpression(expression);
            return e.Evaluate(field);
        }

        /// <summary>True for a Boolean True or a number other than 0; null and DBNull are false.</summary>
        public static bool IsTrue(object value)
        {
            if (IsNull(value)) return false;
            if (value is bool b) return b;
            if (value is string s) return bool.TryParse(s, out b) && b;
            return Convert.ToDouble(value, CultureInfo.InvariantCulture) != 0;
        }

        static bool IsNull(object v) => v == null || v is DBNull;

        FormatException Error(string what) => new FormatException("Expression \"" + text + "\": " + what);

        void SkipSpace() { while (pos < text.Length && char.IsWhiteSpace(text[pos])) pos++; }

        bool Take(string token)
        {
            SkipSpace();
            if (string.CompareOrdinal(text, pos, token, 0, token.Length) != 0) return false;
            pos += token.Length;
            return true;
        }

        void Expect(string token) { if (!Take(token)) throw Error("'" + token + "' expected at " + pos); }

        Func<Func<string, object>, object> ParseCompare()
        {
            var left = ParseSum();
            if (Take("=="))
            {
                var right = ParseSum();
                return f => AreEqual(left(f), right(f));
            }
            if (Take(">"))
            {
                var right = ParseSum();
                return f =>
                {
                    object a = left(f), b = right(f);
                    return !IsNull(a) && !IsNull(b) && ToNumber(a) > ToNumber(b);
                };
            }
            return left;
        }

        Func<Func<string, object>, object> ParseSum()
        {
            var left = ParseProduct();
            while (Take("+"))
            {
                var l = left; var r = ParseProduct();
                left = f => Arith(l(f), r(f), '+');
            }
            return left;
        }

        Func<Func<string, object>, object> ParseProduct()
        {
            var left = ParsePrimary();
            while (true)
            {
                char op;
                if (Take("*")) op = '*';
                else if (Take("/")) op = '/';
                else return left;
                var l = left; var r = ParsePrimary();
                left = f => Arith(l(f), r(f), op);
            }
        }

        Func<Func<string, object>, object> ParsePrimary()
        {
            SkipSpace();
            if (pos >= text.Length) throw Error("unexpected end");
            char c = text[pos];
            if (c == '(')
            {
                pos++;
                var inner = ParseCompare();
                Expect(")");
                return inner;
            }
            if (c == '[')
            {
                int end = text.IndexOf(']', pos);
                if (end < 0) throw Error("']' missing");
                string name = text.Substring(pos + 1, end - pos - 1);
                pos = end + 1;
                return f => f(name);
            }
            if (c == '\'')
            {
                var sb = new System.Text.StringBuilder();
                pos++;
                while (true)
                {
                    if (pos >= text.Length) throw Error("closing quote missing");
                    if (text[pos] == '\'')
                    {
                        if (pos + 1 < text.Length && text[pos + 1] == '\'') { sb.Append('\''); pos += 2; continue; }
                        pos++;
                        break;
                    }
                    sb.Append(text[pos++]);
                }
                string s = sb.ToString();
                return f => s;
            }
            if (char.IsDigit(c))
            {
                int start = pos;
                while (pos < text.Length && (char.IsDigit(text[pos]) || text[pos] == '.')) pos++;
                string num = text.Substring(start, pos - start);
                object value = num.Contains(".") ? (object)double.Parse(num, CultureInfo.InvariantCulture) : int.Parse(num, CultureInfo.InvariantCulture);
                return f => value;
            }
            if (char.IsLetter(c))
            {
                int start = pos;
                while (pos < text.Length && char.IsLetterOrDigit(text[pos])) pos++;
                string name = text.Substring(start, pos - start);
                if (string.Equals(name, "True", StringComparison.OrdinalIgnoreCase)) return f => true;
                if (string.Equals(name, "False", StringComparison.OrdinalIgnoreCase)) return f => false;
                var args = new List<Func<Func<string, object>, object>>();
                Expect("(");
                if (!Take(")"))
                {
                    do args.Add(ParseCompare()); while (Take(","));
                    Expect(")");
                }
                return Function(name, args.ToArray());
            }
            throw Error("unexpected '" + c + "' at " + pos);
        }

        Func<Func<string, object>, object> Function(string name, Func<Func<string, object>, object>[] a)
        {
            switch (name.ToLowerInvariant())
            {
                case "round":
                    return f =>
                    {
                        object v = a[0](f);
                        if (IsNull(v)) return null;
                        int digits = a.Length > 1 ? Convert.ToInt32(a[1](f), CultureInfo.InvariantCulture) : 0;
                        return Math.Round(ToNumber(v), digits);
                    };
                case "padleft":
                    return f =>
                    {
                        object v = a[0](f);
                        if (IsNull(v)) return null;
                        string padText = a.Length > 2 ? Str(a[2](f)) : " ";
                        char pad = padText.Length > 0 ? padText[0] : ' ';
                        return Str(v).PadLeft(Convert.ToInt32(a[1](f), CultureInfo.InvariantCulture), pad);
                    };
                case "tostr":
                    return f => { object v = a[0](f); return IsNull(v) ? null : Str(v); };
                case "iif":
                    // Only the first three arguments are read, so a call with further
                    // condition/value pairs keeps just the first condition and its two branches,
                    // unlike DevExpress, where Iif takes any number of condition/value pairs
                    // followed by a final else value.
                    return f => IsTrue(a[0](f)) ? a[1](f) : a[2](f);
                case "concat":
                    return f =>
                    {
                        var sb = new System.Text.StringBuilder();
                        foreach (var arg in a) sb.Append(Str(arg(f)));
                        return sb.ToString();
                    };
                case "getyear":
                    return f => { object v = a[0](f); return IsNull(v) ? null : (object)Convert.ToDateTime(v).Year; };
                case "getmonth":
                    return f => { object v = a[0](f); return IsNull(v) ? null : (object)Convert.ToDateTime(v).Month; };
                case "getday":
                    return f => { object v = a[0](f); return IsNull(v) ? null : (object)Convert.ToDateTime(v).Day; };
                case "substring":
                    return f =>
                    {
                        object v = a[0](f);
                        if (IsNull(v)) return null;
                        string s = Str(v);
                        int start = Math.Min(Convert.ToInt32(a[1](f), CultureInfo.InvariantCulture), s.Length);
                        int length = a.Length > 2 ? Math.Min(Convert.ToInt32(a[2](f), CultureInfo.InvariantCulture), s.Length - start) : s.Length - start;
                        return s.Substring(start, length);
                    };
                default:
                    throw Error("unknown function " + name);
            }
        }

        static string Str(object v) => IsNull(v) ? "" : Convert.ToString(v, CultureInfo.CurrentCulture);

        static double ToNumber(object v) => v is string s ? double.Parse(s, CultureInfo.CurrentCulture) : Convert.ToDouble(v, CultureInfo.InvariantCulture);

        /// <summary>
        /// Every sum, product and quotient is computed in double, so two int or decimal operands
        /// give a double here, where DevExpress keeps the operands' numeric type; for example [Qty]
        /// * 2 with Qty 3 gives 6.0, not the int 6.
        /// </summary>
        static object Arith(object a, object b, char op)
        {
            if (IsNull(a) || IsNull(b)) return null;
            double x = ToNumber(a), y = ToNumber(b);
            switch (op)
            {
                case '+': return x + y;
                case '*': return x * y;
                default: return x / y;
            }
        }

        static bool AreEqual(object a, object b)
        {
            if (IsNull(a) || IsNull(b)) return false;
            if (a is bool || b is bool) return IsTrue(a) == IsTrue(b);
            if (a is string || b is string) return string.Equals(Str(a), Str(b));
            return ToNumber(a) == ToNumber(b);
        }
    }
}
