// Stands in for the Jet SQL dialect: turns into SQLite's form only what SQLite can't parse or reads otherwise in the
// code's SQL: "select top N" (to "limit N"), the multi-table "update T1 a, T2 b set a.c=..." (to "update .. from"), "+" between strings and "&" (to "||"), the operators "band" (to "&") and "mod" (to "%"),
// and the Access functions whose names SQLite keeps as keywords (isnull, left, right, renamed to jet_*); SQL Server's
// "convert(varchar(N), x)" in the code's duplicate checks reads as cstr(x).
using System;
using System.Collections.Generic;
using System.Text;

namespace Jet
{
    public static class JetSql
    {
        private static readonly HashSet<string> StringFunctions = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            { "str", "cstr", "trim", "ltrim", "rtrim", "ucase", "lcase", "left", "right", "replace" };
        private static readonly HashSet<string> KeywordFunctions = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            { "isnull", "left", "right" };

        // Jet's "alter table T add constraint N primary key (cols)" becomes a unique index: SQLite adds no key to a table.
        private static readonly System.Text.RegularExpressions.Regex AddPrimaryKey = new System.Text.RegularExpressions.Regex(
            @"^\s*alter\s+table\s+(\w+)\s+add\s+constraint\s+(\w+)\s+primary\s+key\s*(\(.*\))\s*$",
            System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);

        // Jet's "alter table T alter column C type" (a new length) reads the column instead: SQLite keeps no length on a column.
        private static readonly System.Text.RegularExpressions.Regex AlterColumn = new System.Text.RegularExpressions.Regex(
            @"^\s*alter\s+table\s+(\w+)\s+alter\s+column\s+(\w+)\s",
            System.Text.RegularExpressions.RegexOptions.IgnoreCase);

        public static string Rewrite(string sql)
        {
            var key = AddPrimaryKey.Match(sql);
            if (key.Success) return "create unique index " + key.Groups[1].Value + "_" + key.Groups[2].Value + " on " + key.Groups[1].Value + " " + key.Groups[3].Value;
            var alter = AlterColumn.Match(sql);
            if (alter.Success) return "select " + alter.Groups[2].Value + " from " + alter.Groups[1].Value + " limit 0";
            List<string> t = MultiTableUpdate(Tokenize(sql));
            var limits = new List<KeyValuePair<int, string>>(); // paren depth of a "select top N", and N
            var sb = new StringBuilder();
            int depth = 0;
            for (int i = 0; i < t.Count; i++)
            {
                string s = t[i];
                if (s == "(") depth++;
                else if (s == ")")
                {
                    CloseLimit(limits, depth, sb);
                    depth--;
                }
                else if (Is(s, "select"))
                {
                    int k = Next(t, i);
                    if (k < t.Count && Is(t[k], "distinct")) k = Next(t, k);
                    int n = Next(t, k);
                    if (k < t.Count && Is(t[k], "top") && n < t.Count && IsNumber(t[n]))
                    {
                        limits.Add(new KeyValuePair<int, string>(depth, t[n]));
                        t[k] = ""; t[n] = "";
                    }
                }
                else if (s == "&") s = "||";
                else if (Is(s, "convert") && IsConvertToVarchar(t, i)) s = "cstr";
                else if (Is(s, "band")) s = "&";
                else if (Is(s, "mod")) s = "%";
                else if (KeywordFunctions.Contains(s) && Next(t, i) < t.Count && t[Next(t, i)] == "(") s = "jet_" + s.ToLowerInvariant();
                else if (s == "+" && IsConcat(t, i)) s = "||";
                sb.Append(s);
            }
            CloseLimit(limits, depth, sb);
            return sb.ToString();
        }

        // Jet's "update T1 a, T2 b set a.c=e where w" becomes SQLite's "update T1 as a set c=e from T2 b where w"; the
        // table updated is the one whose alias qualifies the first column set.
        private static List<string> MultiTableUpdate(List<string> t)
        {
            int u = Next(t, -1);
            if (u >= t.Count || !Is(t[u], "update")) return t;
            int set = u;
            var refs = new List<List<string>> { new List<string>() };
            for (set = Next(t, u); set < t.Count && !Is(t[set], "set"); set = Next(t, set))
            {
                if (t[set] == ",") refs.Add(new List<string>());
                else refs[refs.Count - 1].Add(t[set]);
            }
            int a = Next(t, set);
            if (refs.Count < 2 || Next(t, a) >= t.Count || t[Next(t, a)] != ".") return t;
            string alias = t[a];
            var target = refs.Find(r => r.Count == 2 && Is(r[1], alias));
            if (target == null) return t;
            refs.Remove(target);
            var r2 = new List<string> { t[u], " ", target[0], " as ", alias, " ", t[set] };
            int depth = 0, i = set + 1;
            for (; i < t.Count && !(depth == 0 && Is(t[i], "where")); i++)
            {
                if (t[i] == "(") depth++;
                else if (t[i] == ")") depth--;
                // a column set is written without its table's alias
                bool lhs = depth == 0 && Is(t[i], alias) && Next(t, i) < t.Count && t[Next(t, i)] == "." && t[Prev(t, i)] != "="
                    && (Is(t[Prev(t, i)], "set") || t[Prev(t, i)] == ",");
                if (lhs) { i = Next(t, i); continue; }
                r2.Add(t[i]);
            }
            r2.Add(" from ");
            for (int k = 0; k < refs.Count; k++) r2.Add((k > 0 ? ", " : "") + string.Join(" ", refs[k]));
            r2.Add(" ");
            for (; i < t.Count; i++) r2.Add(t[i]);
            return r2;
        }

        // "convert ( varchar ( N ) , x )" becomes "cstr ( x )": the tokens "varchar ( N ) ," are blanked.
        private static bool IsConvertToVarchar(List<string> t, int i)
        {
            int[] k = new int[6];
            k[0] = Next(t, i);
            for (int n = 1; n < 6; n++) k[n] = Next(t, k[n - 1]);
            if (k[5] >= t.Count || t[k[0]] != "(" || !Is(t[k[1]], "varchar") || t[k[2]] != "(" || !IsNumber(t[k[3]]) || t[k[4]] != ")" || t[k[5]] != ",") return false;
            for (int n = 1; n < 6; n++) t[k[n]] = "";
            return true;
        }

        private static void CloseLimit(List<KeyValuePair<int, string>> limits, int depth, StringBuilder sb)
        {
            int last = limits.Count - 1;
            if (last >= 0 && limits[last].Key == depth)
            {
                sb.Append(" limit ").Append(limits[last].Value);
                limits.RemoveAt(last);
            }
        }

        private static bool IsConcat(List<string> t, int i)
        {
            int p = Prev(t, i), n = Next(t, i);
            if (p >= 0 && t[p].StartsWith("'")) return true;
            if (n < t.Count && t[n].StartsWith("'")) return true;
            if (n < t.Count && StringFunctions.Contains(t[n]) && Next(t, n) < t.Count && t[Next(t, n)] == "(") return true;
            if (p >= 0 && t[p] == ")")
            {
                int level = 0;
                for (int k = p; k >= 0; k--)
                {
                    if (t[k] == ")") level++;
                    else if (t[k] == "(" && --level == 0)
                    {
                        int f = Prev(t, k);
                        return f >= 0 && StringFunctions.Contains(t[f]);
                    }
                }
            }
            return false;
        }

        private static int Next(List<string> t, int i)
        {
            do i++; while (i < t.Count && (t[i].Length == 0 || char.IsWhiteSpace(t[i][0])));
            return i;
        }

        private static int Prev(List<string> t, int i)
        {
            do i--; while (i >= 0 && (t[i].Length == 0 || char.IsWhiteSpace(t[i][0])));
            return i;
        }

        private static bool Is(string s, string word) { return string.Equals(s, word, StringComparison.OrdinalIgnoreCase); }

        private static bool IsNumber(string s)
        {
            foreach (char c in s) if (!char.IsDigit(c)) return false;
            return s.Length > 0;
        }

        // Tokens: a quoted literal or name ('..', "..", [..]) whole, a run of white space, a word, or one other character.
        private static List<string> Tokenize(string sql)
        {
            var t = new List<string>();
            int i = 0;
            while (i < sql.Length)
            {
                char c = sql[i];
                int j = i + 1;
                if (c == '\'' || c == '"' || c == '[')
                {
                    char close = c == '[' ? ']' : c;
                    while (j < sql.Length)
                    {
                        if (sql[j++] != close) continue;
                        if (close != ']' && j < sql.Length && sql[j] == close) { j++; continue; }
                        break;
                    }
                }
                else if (char.IsWhiteSpace(c)) while (j < sql.Length && char.IsWhiteSpace(sql[j])) j++;
                else if (char.IsLetterOrDigit(c) || c == '_') while (j < sql.Length && (char.IsLetterOrDigit(sql[j]) || sql[j] == '_')) j++;
                t.Add(sql.Substring(i, j - i));
                i = j;
            }
            return t;
        }
    }
}
