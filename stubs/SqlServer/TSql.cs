// Stand-in for SQL Server's T-SQL dialect: adapts the T-SQL text a SQL Server command is handed
// to the Firebird 3 dialect of the database that stands in for the SQL Server one. Only the
// constructs the suite's given SQL uses are adapted: N'..' literals, [..] names, dbo. prefixes,
// TOP n, GETDATE(), ISNULL, LEN, SUBSTRING(s,i,n), CHARINDEX, LTRIM/RTRIM, YEAR/MONTH/DAY,
// DATEADD/DATEDIFF units, CONVERT(type,x[,style]) and CAST type names, string + and 'alias'
// names, NAME = expression in a select list, = 'True'/'False' on a bit, DELETE without FROM,
// column names Firebird reserves, a UNION's ORDER BY names; a SELECT without FROM reads from
// RDB$DATABASE.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    public static class TSql
    {
        enum Kind { Space, Str, Ident, QIdent, Num, Param, Op, Comma, Semi, Group, Raw }

        class Node
        {
            public Kind Kind;
            public string Text;
            public List<Node> Items;     // the contents of a ( ) group
            public bool Stringy;         // yields a character string (decides + versus ||)
            public Node(Kind kind, string text) { Kind = kind; Text = text; }
            public bool Is(string word) { return (Kind == Kind.Ident) && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase); }
            public override string ToString() { return Render(new[] { this }); }
        }

        /// <summary>The Firebird text for a T-SQL statement.</summary>
        public static string Adapt(string tsql)
        {
            if (string.IsNullOrEmpty(tsql)) return tsql;
            int pos = 0;
            List<Node> root = Parse(Tokenize(tsql), ref pos);
            Transform(root);
            return Render(root);
        }

        // ---- tokens -------------------------------------------------------------------------

        static List<Node> Tokenize(string s)
        {
            var list = new List<Node>();
            int i = 0;
            while (i < s.Length)
            {
                char c = s[i];
                int start = i;
                if (char.IsWhiteSpace(c))
                {
                    while (i < s.Length && char.IsWhiteSpace(s[i])) i++;
                    list.Add(new Node(Kind.Space, s.Substring(start, i - start)));
                }
                else if (c == '-' && i + 1 < s.Length && s[i + 1] == '-')
                {
                    while (i < s.Length && s[i] != '\n') i++;
                    list.Add(new Node(Kind.Space, " "));
                }
                else if (c == '/' && i + 1 < s.Length && s[i + 1] == '*')
                {
                    int end = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = end < 0 ? s.Length : end + 2;
                    list.Add(new Node(Kind.Space, " "));
                }
                else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < s.Length && s[i + 1] == '\''))
                {
                    if (c != '\'') { i++; start = i; }      // N'..' is plain text here: the database is UTF-8
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') i += 2; else { i++; break; } }
                        else i++;
                    }
                    list.Add(new Node(Kind.Str, s.Substring(start, i - start)) { Stringy = true });
                }
                else if (c == '[')
                {
                    int end = s.IndexOf(']', i + 1);
                    if (end < 0) end = s.Length - 1;
                    list.Add(QuotedName(s.Substring(i + 1, end - i - 1)));
                    i = end + 1;
                }
                else if (c == '"')
                {
                    int end = s.IndexOf('"', i + 1);
                    if (end < 0) end = s.Length - 1;
                    list.Add(QuotedName(s.Substring(i + 1, end - i - 1)));
                    i = end + 1;
                }
                else if (c == '@')
                {
                    i++;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '$' || s[i] == '#')) i++;
                    list.Add(new Node(Kind.Param, s.Substring(start, i - start)));
                }
                else if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
                {
                    while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i < s.Length && (s[i] == 'e' || s[i] == 'E')) { i++; if (i < s.Length && (s[i] == '+' || s[i] == '-')) i++; while (i < s.Length && char.IsDigit(s[i])) i++; }
                    list.Add(new Node(Kind.Num, s.Substring(start, i - start)));
                }
                else if (char.IsLetter(c) || c == '_' || c == '#')
                {
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '$' || s[i] == '#')) i++;
                    list.Add(new Node(Kind.Ident, s.Substring(start, i - start)));
                }
                else if (c == '(' || c == ')')
                {
                    i++;
                    list.Add(new Node(Kind.Op, c.ToString()));
                }
                else if (c == ',') { i++; list.Add(new Node(Kind.Comma, ",")); }
                else if (c == ';') { i++; list.Add(new Node(Kind.Semi, ";")); }
                else
                {
                    string two = i + 1 < s.Length ? s.Substring(i, 2) : "";
                    if (two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "||" || two == "!<" || two == "!>") i += 2; else i++;
                    list.Add(new Node(Kind.Op, s.Substring(start, i - start)));
                }
            }
            return list;
        }

        /// <summary>A SQL Server name in [ ] or " ": Firebird keeps unquoted names upper-case.</summary>
        static Node QuotedName(string name)
        {
            return new Node(Kind.QIdent, "\"" + name.ToUpperInvariant().Replace("\"", "\"\"") + "\"");
        }

        static List<Node> Parse(List<Node> tokens, ref int pos)
        {
            var list = new List<Node>();
            while (pos < tokens.Count)
            {
                Node t = tokens[pos++];
                if (t.Kind == Kind.Op && t.Text == "(")
                {
                    var g = new Node(Kind.Group, null);
                    g.Items = Parse(tokens, ref pos);
                    list.Add(g);
                }
                else if (t.Kind == Kind.Op && t.Text == ")") return list;
                else list.Add(t);
            }
            return list;
        }

        static string Render(IEnumerable<Node> nodes)
        {
            var sb = new StringBuilder();
            foreach (Node n in nodes)
            {
                if (n.Kind == Kind.Group) sb.Append('(').Append(Render(n.Items)).Append(')');
                else sb.Append(n.Text);
            }
            return sb.ToString();
        }

        // ---- rewriting ----------------------------------------------------------------------

        static void Transform(List<Node> list)
        {
            foreach (Node n in list) if (n.Kind == Kind.Group) Transform(n.Items);
            DropSchemaPrefix(list);
            RewriteFunctions(list);
            RewriteTop(list);
            SelectListAliases(list);
            QuoteStringAliases(list);
            BitLiterals(list);
            QuoteFirebirdKeywords(list);
            DeleteFrom(list);
            UnionOrderByPosition(list);
            foreach (Node n in list) if (n.Kind == Kind.Group) n.Stringy = Concatenate(n.Items) || n.Stringy;
            Concatenate(list);
            AddFromClause(list);
        }

        static int NextSolid(List<Node> list, int i)
        {
            while (i < list.Count && list[i].Kind == Kind.Space) i++;
            return i;
        }

        /// <summary>dbo.NAME and [dbo].[NAME] are NAME: Firebird has no schemas.</summary>
        static void DropSchemaPrefix(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                Node n = list[i];
                bool dbo = n.Is("dbo") || (n.Kind == Kind.QIdent && n.Text == "\"DBO\"");
                int dot = NextSolid(list, i + 1);
                if (dbo && dot < list.Count && list[dot].Kind == Kind.Op && list[dot].Text == "." && (i == 0 || !(list[i - 1].Kind == Kind.Op && list[i - 1].Text == ".")))
                {
                    int after = NextSolid(list, dot + 1);
                    list.RemoveRange(i, after - i);
                    i--;
                }
            }
        }

        static readonly string[] StringFunctions = { "UPPER", "LOWER", "REPLACE", "SUBSTRING", "LTRIM", "RTRIM", "LEFT", "RIGHT", "REVERSE", "TRIM", "LPAD", "RPAD", "CHAR", "NCHAR", "SPACE", "REPLICATE" };

        static void RewriteFunctions(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (list[i].Kind != Kind.Ident) continue;
                int g = NextSolid(list, i + 1);
                if (g >= list.Count || list[g].Kind != Kind.Group) continue;
                if (i > 0 && list[i - 1].Kind == Kind.Op && list[i - 1].Text == ".") continue;
                string name = list[i].Text.ToUpperInvariant();
                List<List<Node>> args = Split(list[g].Items);
                string text = Function(name, args);
                if (text == null)
                {
                    if (Array.IndexOf(StringFunctions, name) >= 0) list[g].Stringy = true;
                    continue;
                }
                bool stringy = name == "CONVERT" || name == "CAST" ? IsCharType(TypeOfConversion(name, args))
                             : name == "ISNULL" ? args.Any(a => a.Any(x => x.Stringy))
                             : Array.IndexOf(StringFunctions, name) >= 0;
                list.RemoveRange(i, g - i + 1);
                list.Insert(i, new Node(Kind.Raw, text) { Stringy = stringy });
            }
        }

        static List<List<Node>> Split(List<Node> items)
        {
            var args = new List<List<Node>>();
            var cur = new List<Node>();
            foreach (Node n in items)
            {
                if (n.Kind == Kind.Comma) { args.Add(cur); cur = new List<Node>(); }
                else cur.Add(n);
            }
            if (cur.Count > 0 || args.Count > 0) args.Add(cur);
            return args;
        }

        static string Arg(List<List<Node>> args, int i) { return Render(args[i]).Trim(); }

        /// <summary>The Firebird text for a T-SQL function call, or null to keep it as written.</summary>
        static string Function(string name, List<List<Node>> a)
        {
            switch (name)
            {
                case "GETDATE":
                    return a.Count == 0 ? "LOCALTIMESTAMP" : null;
                case "ISNULL":
                    // COALESCE takes its result type from both arguments, unlike SQL Server's
                    // ISNULL, which gives the first argument's type. So ISNULL on a short
                    // character column with a longer fallback is cut to the column's length on SQL
                    // Server but not here.
                    return a.Count == 2 ? "COALESCE(" + Arg(a, 0) + ", " + Arg(a, 1) + ")" : null;
                case "LEN":
                    return a.Count == 1 ? "CHAR_LENGTH(TRIM(TRAILING FROM " + Arg(a, 0) + "))" : null;
                case "LTRIM":
                    return a.Count == 1 ? "TRIM(LEADING FROM " + Arg(a, 0) + ")" : null;
                case "RTRIM":
                    return a.Count == 1 ? "TRIM(TRAILING FROM " + Arg(a, 0) + ")" : null;
                case "YEAR": case "MONTH": case "DAY":
                    return a.Count == 1 ? "EXTRACT(" + name + " FROM " + Arg(a, 0) + ")" : null;
                case "CHARINDEX":
                    return a.Count >= 2 ? "POSITION(" + string.Join(", ", a.Select(x => Render(x).Trim())) + ")" : null;
                case "SUBSTRING":
                    if (a.Count != 3) return null;
                    // T-SQL counts a start below 1 into the length: SUBSTRING(s,0,3) is the first 2 characters.
                    int from, count;
                    if (int.TryParse(Arg(a, 1), out from) && from < 1 && int.TryParse(Arg(a, 2), out count))
                        return "SUBSTRING(" + Arg(a, 0) + " FROM 1 FOR " + Math.Max(0, count - (1 - from)) + ")";
                    return "SUBSTRING(" + Arg(a, 0) + " FROM " + Arg(a, 1) + " FOR " + Arg(a, 2) + ")";
                case "DATEADD": case "DATEDIFF":
                    if (a.Count != 3) return null;
                    return name + "(" + DatePart(Arg(a, 0)) + ", " + Arg(a, 1) + ", " + Arg(a, 2) + ")";
                case "CAST":
                    {
                        if (a.Count != 1) return null;
                        List<Node> x = a[0];
                        int asAt = x.FindLastIndex(n => n.Is("AS"));
                        if (asAt < 0) return null;
                        return "CAST(" + Render(x.Take(asAt)).Trim() + " AS " + FirebirdType(Render(x.Skip(asAt + 1)).Trim()) + ")";
                    }
                case "CONVERT":
                    {
                        if (a.Count < 2) return null;
                        string type = Arg(a, 0), value = Arg(a, 1);
                        int style = -1;
                        if (a.Count == 3) int.TryParse(Arg(a, 2), out style);
                        if (IsCharType(type) && style >= 0) return DateText(value, style);
                        // A date literal in the month-first styles (101 mm/dd/yyyy, 110 mm-dd-yyyy), time
                        // part or not: Firebird reads mm/dd/yyyy as a timestamp.
                        if ((style == 101 || style == 110) && value.TrimStart().StartsWith("'"))
                            return "CAST(CAST(" + value.Replace('-', '/') + " AS TIMESTAMP) AS " + FirebirdType(type) + ")";
                        return "CAST(" + value + " AS " + FirebirdType(type) + ")";
                    }
            }
            return null;
        }

        static string TypeOfConversion(string name, List<List<Node>> a)
        {
            if (name == "CONVERT") return a.Count > 0 ? Arg(a, 0) : "";
            if (a.Count != 1) return "";
            int asAt = a[0].FindLastIndex(n => n.Is("AS"));
            return asAt < 0 ? "" : Render(a[0].Skip(asAt + 1)).Trim();
        }

        static bool IsCharType(string type)
        {
            string t = type.Trim().ToUpperInvariant().Replace("\"", "");
            return t.StartsWith("VARCHAR") || t.StartsWith("NVARCHAR") || t.StartsWith("CHAR") || t.StartsWith("NCHAR") || t == "TEXT" || t == "NTEXT";
        }

        static string DatePart(string unit)
        {
            switch (unit.Trim().Trim('\'', '"').ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return "YEAR";
                case "month": case "mm": case "m": return "MONTH";
                case "day": case "dd": case "d": case "dayofyear": case "dy": case "y": case "weekday": case "dw": return "DAY";
                case "week": case "wk": case "ww": return "WEEK";
                case "hour": case "hh": return "HOUR";
                case "minute": case "mi": case "n": return "MINUTE";
                case "second": case "ss": case "s": return "SECOND";
                case "millisecond": case "ms": return "MILLISECOND";
            }
            // A unit not listed, such as quarter, is passed on unchanged. Firebird's DATEADD and
            // DATEDIFF have no quarter unit, so such a call fails here, unlike on SQL Server.
            return unit;
        }

        /// <summary>The Firebird name of a SQL Server type in CAST/CONVERT.</summary>
        static string FirebirdType(string type)
        {
            // A type word Firebird reserves (DATE, TIME) comes here already quoted as a name.
            string t = type.Trim().ToUpperInvariant().Replace(" ", "").Replace("\"", "");
            string size = "";
            int open = t.IndexOf('(');
            if (open >= 0) { size = t.Substring(open); t = t.Substring(0, open); }
            switch (t)
            {
                case "VARCHAR": case "NVARCHAR":
                    // VARCHAR(MAX) holds at most 8191 characters here, unlike SQL Server's MAX,
                    // which holds up to 2 GB.
                    return "VARCHAR" + (size == "" ? "(30)" : size == "(MAX)" ? "(8191)" : size);
                case "CHAR": case "NCHAR":
                    return "CHAR" + (size == "" ? "(30)" : size);
                case "TEXT": case "NTEXT": return "BLOB SUB_TYPE TEXT";
                case "DATETIME": case "SMALLDATETIME": case "DATETIME2": return "TIMESTAMP";
                case "DATE": return "DATE";
                case "TIME": return "TIME";
                // A cast to SMALLINT keeps any value, unlike SQL Server. There a cast to BIT turns
                // every nonzero value into 1, and TINYINT rejects values outside 0 to 255. So
                // CAST(5 AS BIT) gives 5 here and 1 on SQL Server.
                case "BIT": case "TINYINT": return "SMALLINT";
                case "INT": return "INTEGER";
                case "FLOAT": case "REAL": return "DOUBLE PRECISION";
                case "MONEY": return "DECIMAL(18,4)";
                case "UNIQUEIDENTIFIER": return "CHAR(36)";
                case "VARBINARY": case "BINARY": case "IMAGE": return "BLOB";
            }
            return type;
        }

        /// <summary>CONVERT(VARCHAR, date, style): the date as text in SQL Server's style.</summary>
        static string DateText(string d, int style)
        {
            string y = "EXTRACT(YEAR FROM " + d + ")";
            string m = "LPAD(EXTRACT(MONTH FROM " + d + "), 2, '0')";
            string dd = "LPAD(EXTRACT(DAY FROM " + d + "), 2, '0')";
            switch (style)
            {
                case 101: return "(" + m + " || '/' || " + dd + " || '/' || " + y + ")";
                case 103: return "(" + dd + " || '/' || " + m + " || '/' || " + y + ")";
                case 110: return "(" + m + " || '-' || " + dd + " || '-' || " + y + ")";
                case 112: return "(" + y + " || " + m + " || " + dd + ")";
                case 23: return "(" + y + " || '-' || " + m + " || '-' || " + dd + ")";
                case 120: return "SUBSTRING(CAST(" + d + " AS VARCHAR(24)) FROM 1 FOR 19)";
                case 0: case 100:
                    // mon dd yyyy hh:miAM
                    return "(TRIM(SUBSTRING('JanFebMarAprMayJunJulAugSepOctNovDec' FROM EXTRACT(MONTH FROM " + d + ") * 3 - 2 FOR 3)) || ' ' || LPAD(EXTRACT(DAY FROM " + d + "), 2) || ' ' || " + y
                         + " || ' ' || LPAD(MOD(EXTRACT(HOUR FROM " + d + ") + 11, 12) + 1, 2) || ':' || LPAD(EXTRACT(MINUTE FROM " + d + "), 2, '0') || IIF(EXTRACT(HOUR FROM " + d + ") < 12, 'AM', 'PM'))";
            }
            // Only styles 0, 100, 101, 103, 110, 112, 23 and 120 get SQL Server's layout. Any
            // other style, such as 104, gives Firebird's own text for the value, unlike SQL
            // Server, which formats it in that style.
            return "CAST(" + d + " AS VARCHAR(30))";
        }

        /// <summary>SELECT [DISTINCT] TOP n / TOP (n) [PERCENT] is SELECT FIRST n [DISTINCT].</summary>
        static void RewriteTop(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (!list[i].Is("SELECT")) continue;
                int j = NextSolid(list, i + 1);
                if (j < list.Count && (list[j].Is("DISTINCT") || list[j].Is("ALL"))) j = NextSolid(list, j + 1);
                if (j >= list.Count || !list[j].Is("TOP")) continue;
                int n = NextSolid(list, j + 1);
                if (n >= list.Count || (list[n].Kind != Kind.Num && list[n].Kind != Kind.Group && list[n].Kind != Kind.Param)) continue;
                Node count = list[n];
                int end = n + 1;
                int pct = NextSolid(list, end);
                bool percent = pct < list.Count && list[pct].Is("PERCENT");
                if (percent) end = pct + 1;
                list.RemoveRange(j, end - j);
                // With PERCENT the TOP clause is removed and no FIRST is added, so every row comes
                // back. SQL Server returns only that percentage of the rows.
                if (!percent)
                {
                    list.Insert(i + 1, new Node(Kind.Raw, " FIRST "));
                    list.Insert(i + 2, count);
                }
            }
        }

        /// <summary>T-SQL names a select-list column as NAME = expression: that is expression AS NAME.</summary>
        static void SelectListAliases(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (!list[i].Is("SELECT")) continue;
                int item = i + 1;
                while (item < list.Count)
                {
                    int end = item;
                    while (end < list.Count && list[end].Kind != Kind.Comma && !list[end].Is("FROM") && list[end].Kind != Kind.Semi) end++;
                    int name = NextSolid(list, item);
                    if (name < end && list[name].Is("DISTINCT")) name = NextSolid(list, name + 1);
                    int eq = NextSolid(list, name + 1);
                    if (eq < end && list[name].Kind == Kind.Ident && list[eq].Kind == Kind.Op && list[eq].Text == "=")
                    {
                        Node alias = list[name];
                        list.Insert(end, new Node(Kind.Raw, " AS "));
                        list.Insert(end + 1, alias);
                        list.RemoveRange(name, eq + 1 - name);
                        end = end + 2 - (eq + 1 - name);
                    }
                    if (end >= list.Count || list[end].Kind != Kind.Comma) break;
                    item = end + 1;
                }
            }
        }

        /// <summary>T-SQL takes a string literal as a column alias: AS 'NAME' (or CASE ... END 'NAME') is AS "NAME".</summary>
        static void QuoteStringAliases(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (!list[i].Is("AS") && !list[i].Is("END")) continue;
                int j = NextSolid(list, i + 1);
                if (j < list.Count && list[j].Kind == Kind.Str)
                    list[j] = QuotedName(list[j].Text.Substring(1, list[j].Text.Length - 2).Replace("''", "'"));
            }
        }

        /// <summary>SQL Server compares a bit with 'True'/'False'; the bit is a 0/1 SMALLINT here.</summary>
        static void BitLiterals(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (list[i].Kind != Kind.Str) continue;
                string v = list[i].Text.Trim('\'').ToUpperInvariant();
                if (v != "TRUE" && v != "FALSE") continue;
                int p = i - 1;
                while (p >= 0 && list[p].Kind == Kind.Space) p--;
                if (p >= 0 && list[p].Kind == Kind.Op && (list[p].Text == "=" || list[p].Text == "<>" || list[p].Text == "!="))
                    list[i] = new Node(Kind.Num, v == "TRUE" ? "1" : "0");
            }
        }

        // Words Firebird reserves that T-SQL lets stand as column names (the function and type
        // uses of them are rewritten before this runs).
        static readonly HashSet<string> FirebirdKeywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "TIMESTAMP", "POSITION", "VALUE", "ROWS", "ROW", "TIME", "DATE", "YEAR", "MONTH", "DAY", "HOUR",
            "MINUTE", "SECOND", "START", "COLUMN", "OFFSET", "RETURN", "TRIGGER", "VARIABLE", "PARAMETER"
        };

        /// <summary>A column named with a Firebird reserved word is quoted (tables give it as "NAME").</summary>
        static void QuoteFirebirdKeywords(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (list[i].Kind != Kind.Ident || !FirebirdKeywords.Contains(list[i].Text)) continue;
                int next = NextSolid(list, i + 1);
                if (next < list.Count && (list[next].Kind == Kind.Group || list[next].Kind == Kind.Str)) continue;
                list[i] = QuotedName(list[i].Text);
            }
        }

        /// <summary>T-SQL's DELETE may leave out FROM.</summary>
        static void DeleteFrom(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (!list[i].Is("DELETE")) continue;
                int next = NextSolid(list, i + 1);
                if (next < list.Count && (list[next].Kind == Kind.Ident || list[next].Kind == Kind.QIdent) && !list[next].Is("FROM"))
                    list.Insert(next, new Node(Kind.Raw, "FROM "));
            }
        }

        /// <summary>Firebird orders a UNION by column position only: names of the first SELECT's
        /// columns in its ORDER BY become their positions.</summary>
        static void UnionOrderByPosition(List<Node> list)
        {
            int union = list.FindIndex(n => n.Is("UNION"));
            int first = list.FindIndex(n => n.Is("SELECT"));
            if (union < 0 || first < 0 || first > union) return;
            int order = -1;
            for (int i = list.Count - 1; i > union; i--)
                if (list[i].Is("ORDER")) { order = i; break; }
            if (order < 0) return;
            int from = list.FindIndex(first, n => n.Is("FROM"));
            if (from < 0 || from > union) return;
            var names = new List<string>();
            foreach (List<Node> item in Split(list.GetRange(first + 1, from - first - 1)))
            {
                Node last = item.LastOrDefault(n => n.Kind != Kind.Space);
                names.Add(last != null && (last.Kind == Kind.Ident || last.Kind == Kind.QIdent) ? last.Text.Trim('"') : "");
            }
            int by = NextSolid(list, order + 1);
            var items = Split(list.GetRange(by + 1, list.Count - by - 1));
            var rebuilt = new List<Node>();
            for (int k = 0; k < items.Count; k++)
            {
                if (k > 0) rebuilt.Add(new Node(Kind.Comma, ","));
                List<Node> solid = items[k].Where(n => n.Kind != Kind.Space).ToList();
                int at = solid.Count > 0 && (solid[0].Kind == Kind.Ident || solid[0].Kind == Kind.QIdent)
                    ? names.FindIndex(n => string.Equals(n, solid[0].Text.Trim('"'), StringComparison.OrdinalIgnoreCase)) : -1;
                if (at >= 0 && solid.Count <= 2) { rebuilt.Add(new Node(Kind.Raw, " " + (at + 1) + (solid.Count == 2 ? " " + solid[1].Text : ""))); }
                else rebuilt.AddRange(items[k]);
            }
            list.RemoveRange(by + 1, list.Count - by - 1);
            list.AddRange(rebuilt);
        }

        static readonly HashSet<string> Breaks = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "AS", "CASE", "WHEN", "THEN", "ELSE", "END",
            "LIKE", "IN", "IS", "BETWEEN", "ORDER", "GROUP", "BY", "HAVING", "SET", "VALUES", "JOIN", "UNION",
            "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "FULL", "INTO", "UPDATE", "DELETE", "INSERT", "EXISTS",
            "DISTINCT", "ASC", "DESC", "ESCAPE", "FIRST", "SKIP"
        };

        /// <summary>Turns + into || in each run of terms that holds a string; true when the
        /// last run (the value of a parenthesised expression) does.</summary>
        static bool Concatenate(List<Node> list)
        {
            var pluses = new List<int>();
            bool stringy = false, anyTerm = false;
            for (int i = 0; i <= list.Count; i++)
            {
                Node n = i < list.Count ? list[i] : null;
                bool boundary = n == null || n.Kind == Kind.Comma || n.Kind == Kind.Semi
                    || (n.Kind == Kind.Op && n.Text != "+" && n.Text != "-" && n.Text != "*" && n.Text != "/" && n.Text != "%" && n.Text != "||" && n.Text != ".")
                    || (n.Kind == Kind.Ident && Breaks.Contains(n.Text));
                if (boundary)
                {
                    if (stringy) foreach (int p in pluses) list[p] = new Node(Kind.Op, "||");
                    if (n == null) return stringy && anyTerm;
                    pluses.Clear(); stringy = false; anyTerm = false;
                    continue;
                }
                if (n.Kind == Kind.Op && n.Text == "+") pluses.Add(i);
                else if (n.Kind == Kind.Op && n.Text == "||") stringy = true;
                else if (n.Kind != Kind.Space) { anyTerm = true; if (n.Stringy) stringy = true; }
            }
            return false;
        }

        /// <summary>Firebird's SELECT needs a FROM: one without reads its one row from RDB$DATABASE.</summary>
        static void AddFromClause(List<Node> list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                if (!list[i].Is("SELECT")) continue;
                int end = i + 1;
                bool hasFrom = false;
                while (end < list.Count && !list[end].Is("SELECT") && !list[end].Is("UNION") && list[end].Kind != Kind.Semi)
                {
                    if (list[end].Is("FROM")) hasFrom = true;
                    end++;
                }
                if (hasFrom) continue;
                int at = end;
                while (at > i + 1 && list[at - 1].Kind == Kind.Space) at--;
                list.Insert(at, new Node(Kind.Raw, " FROM RDB$DATABASE"));
                i = at;
            }
        }
    }
}
