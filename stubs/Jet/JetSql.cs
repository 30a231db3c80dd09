// Stands in for the Jet SQL dialect: turns into SQLite's form only what SQLite can't parse or reads otherwise in the
// code's SQL: "select top N" (to "limit N"), "+" between strings (to "||"), the bitwise operator "band" (to "&"),
// and the Access functions whose names SQLite keeps as keywords (isnull, left, right, renamed to jet_*).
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

        public static string Rewrite(string sql)
        {
            List<string> t = Tokenize(sql);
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
                else if (Is(s, "band")) s = "&";
                else if (KeywordFunctions.Contains(s) && Next(t, i) < t.Count && t[Next(t, i)] == "(") s = "jet_" + s.ToLowerInvariant();
                else if (s == "+" && IsConcat(t, i)) s = "||";
                sb.Append(s);
            }
            CloseLimit(limits, depth, sb);
            return sb.ToString();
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
