// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.Native.ReportExpression.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Globalization;

namespace DevExpress.XtraReports.Native
{
    /// <summary>Evaluates report expressions: [Field], [ReportItems.name].[Property], 'text', numbers,
    /// + - * /, comparisons, And/Or/Not, Iif(), and the summaries sumCount/sumSum/sumMin/sumMax/sumAvg.</summary>
    internal class ReportExpression
    {
        private readonly string s;
        private int p;
        private readonly Func<string, object> field;
        private readonly Func<string, string, object> item;
        private readonly Func<string, string, object> summary;

        private ReportExpression(string text, Func<string, object> field, Func<string, string, object> item, Func<string, string, object> summary)
        {
            s = text ?? "";
            this.field = field;
            this.item = item;
            this.summary = summary;
        }

        /// <param name="field">value of a data field of the current row</param>
        /// <param name="item">property of a named report control</param>
        /// <param name="summary">summary function over a field of the summary's rows</param>
        public static object Evaluate(string text, Func<string, object> field, Func<string, string, object> item, Func<string, string, object> summary)
        {
            var e = new ReportExpression(text, field, item, summary);
            object v = e.Or();
            e.Skip();
            if (e.p < e.s.Length) throw new FormatException("Unexpected '" + e.s.Substring(e.p) + "' in expression " + text);
            return v;
        }

        private void Skip()
        {
            while (p < s.Length && char.IsWhiteSpace(s[p])) p++;
        }

        private bool Eat(string token)
        {
            Skip();
            if (string.Compare(s, p, token, 0, token.Length, StringComparison.OrdinalIgnoreCase) != 0) return false;
            if (char.IsLetter(token[0]) && p + token.Length < s.Length && char.IsLetterOrDigit(s[p + token.Length])) return false;
            p += token.Length;
            return true;
        }

        private object Or()
        {
            object a = And();
            while (Eat("Or") || Eat("||")) { object b = And(); a = Truth(a) || Truth(b); }
            return a;
        }

        private object And()
        {
            object a = Compare();
            while (Eat("And") || Eat("&&")) { object b = Compare(); a = Truth(a) && Truth(b); }
            return a;
        }

        private object Compare()
        {
            object a = Add();
            // Only these comparison operators are parsed; the Like, In and Between operators of
            // the DevExpress criteria language are not, and an expression using them fails with a
            // FormatException as unexpected text.
            foreach (string op in new[] { "==", "<>", "!=", "<=", ">=", "=", "<", ">" })
            {
                if (!Eat(op)) continue;
                object b = Add();
                int c = CompareValues(a, b);
                switch (op)
                {
                    case "==": case "=": return c == 0;
                    case "<>": case "!=": return c != 0;
                    case "<=": return c <= 0;
                    case ">=": return c >= 0;
                    case "<": return c < 0;
                    default: return c > 0;
                }
            }
            return a;
        }

        private object Add()
        {
            object a = Mul();
            while (true)
            {
                if (Eat("+"))
                {
                    object b = Mul();
                    a = a is string || b is string || a == null || b == null || a is DBNull || b is DBNull ? (object)(Str(a) + Str(b)) : Num(a) + Num(b);
                }
                else if (Eat("-")) { object b = Mul(); a = Num(a) - Num(b); }
                else return a;
            }
        }

        private object Mul()
        {
            object a = Unary();
            while (true)
            {
                if (Eat("*")) a = Num(a) * Num(Unary());
                else if (Eat("/")) a = Num(a) / Num(Unary());
                else return a;
            }
        }

        private object Unary()
        {
            if (Eat("Not") || Eat("!")) return !Truth(Unary());
            if (Eat("-")) return -Num(Unary());
            return Primary();
        }

        private object Primary()
        {
            Skip();
            if (p >= s.Length) throw new FormatException("Expression ends early: " + s);
            char ch = s[p];
            if (ch == '(')
            {
                p++;
                object v = Or();
                Expect(")");
                return v;
            }
            if (ch == '\'')
            {
                var sb = new StringBuilder();
                p++;
                while (p < s.Length)
                {
                    if (s[p] == '\'')
                    {
                        if (p + 1 < s.Length && s[p + 1] == '\'') { sb.Append('\''); p += 2; continue; }
                        p++;
                        return sb.ToString();
                    }
                    sb.Append(s[p++]);
                }
                throw new FormatException("Unclosed text in expression " + s);
            }
            if (ch == '[')
            {
                string name = Bracket();
                if (name.StartsWith("ReportItems.", StringComparison.OrdinalIgnoreCase))
                {
                    string control = name.Substring("ReportItems.".Length);
                    string prop = "Text";
                    int save = p;
                    if (Eat(".") && p < s.Length && s[p] == '[') prop = Bracket();
                    else p = save;
                    return item(control, prop);
                }
                return field(name);
            }
            if (char.IsDigit(ch) || ch == '.')
            {
                int start = p;
                while (p < s.Length && (char.IsDigit(s[p]) || s[p] == '.')) p++;
                return double.Parse(s.Substring(start, p - start), CultureInfo.InvariantCulture);
            }
            if (char.IsLetter(ch) || ch == '_')
            {
                int start = p;
                while (p < s.Length && (char.IsLetterOrDigit(s[p]) || s[p] == '_')) p++;
                string name = s.Substring(start, p - start);
                if (name.Equals("True", StringComparison.OrdinalIgnoreCase)) return true;
                if (name.Equals("False", StringComparison.OrdinalIgnoreCase)) return false;
                if (name.Equals("Null", StringComparison.OrdinalIgnoreCase)) return null;
                Expect("(");
                var args = new List<Func<object>>();
                var texts = new List<string>();
                Skip();
                if (!Eat(")"))
                {
                    do
                    {
                        Skip();
                        int argStart = p;
                        object v = Or();
                        texts.Add(s.Substring(argStart, p - argStart).Trim());
                        args.Add(() => v);
                    } while (Eat(","));
                    Expect(")");
                }
                return Call(name, args.Select(a => a()).ToList(), texts);
            }
            throw new FormatException("Unexpected '" + ch + "' in expression " + s);
        }

        private string Bracket()
        {
            Expect("[");
            int end = s.IndexOf(']', p);
            if (end < 0) throw new FormatException("Unclosed [ in expression " + s);
            string name = s.Substring(p, end - p);
            p = end + 1;
            return name;
        }

        private void Expect(string token)
        {
            if (!Eat(token)) throw new FormatException("'" + token + "' expected in expression " + s);
        }

        private object Call(string name, List<object> args, List<string> texts)
        {
            string n = name.ToLowerInvariant();
            if (n.StartsWith("sum") && args.Count == 1)
            {
                string arg = texts[0].Trim();
                string fieldName = arg.StartsWith("[") && arg.EndsWith("]") ? arg.Substring(1, arg.Length - 2) : arg;
                return summary(n.Substring(3), fieldName);
            }
            // Only these functions and the sum-prefixed summaries are known here; other DevExpress
            // expression functions, such as Substring or Round, throw a FormatException in this
            // stub.
            switch (n)
            {
                case "iif":
                    for (int i = 0; i + 1 < args.Count; i += 2)
                        if (Truth(args[i])) return args[i + 1];
                    return args.Count % 2 == 1 ? args[args.Count - 1] : null;
                case "isnullorempty":
                    return args.Count == 1 && string.IsNullOrEmpty(Str(args[0]));
                case "trim":
                    return Str(args[0]).Trim();
                case "upper":
                    return Str(args[0]).ToUpper(CultureInfo.CurrentCulture);
                case "lower":
                    return Str(args[0]).ToLower(CultureInfo.CurrentCulture);
                case "len":
                    return (double)Str(args[0]).Length;
                case "concat":
                    return string.Concat(args.Select(Str));
                case "tostr":
                    return Str(args[0]);
                case "formatstring":
                    return string.Format(CultureInfo.CurrentCulture, Str(args[0]), args.Skip(1).Select(a => a is DBNull ? null : a).ToArray());
                case "now":
                    return DateTime.Now;
                case "today":
                    return DateTime.Today;
            }
            throw new FormatException("Unknown function " + name + " in expression " + s);
        }

        internal static string Str(object v)
        {
            if (v == null || v is DBNull) return "";
            if (v is double d && d == Math.Floor(d) && Math.Abs(d) < 1e15) return ((long)d).ToString(CultureInfo.CurrentCulture);
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        private static double Num(object v)
        {
            if (v == null || v is DBNull) return 0;
            if (v is string str) return double.TryParse(str, NumberStyles.Any, CultureInfo.CurrentCulture, out double r) ? r : 0;
            return Convert.ToDouble(v, CultureInfo.InvariantCulture);
        }

        private static bool Truth(object v)
        {
            if (v is bool b) return b;
            if (v == null || v is DBNull) return false;
            if (v is string str) return str.Length > 0 && !str.Equals("false", StringComparison.OrdinalIgnoreCase);
            return Num(v) != 0;
        }

        private static int CompareValues(object a, object b)
        {
            if ((a == null || a is DBNull) && (b == null || b is DBNull)) return 0;
            if (a is string || b is string) return string.Compare(Str(a), Str(b), StringComparison.CurrentCulture);
            if (a is DateTime da && b is DateTime db) return da.CompareTo(db);
            if (a is bool || b is bool) return Truth(a).CompareTo(Truth(b));
            return Num(a).CompareTo(Num(b));
        }
    }
}
