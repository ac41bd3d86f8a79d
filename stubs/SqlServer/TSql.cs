// Stand-in for Microsoft SQL Server: splits T-SQL batches into statements and rewrites the
// T-SQL this project sends into SQLite's dialect at the token level.
using System.Text;

namespace SqlServerStandIn;

enum Tk { Word, Str, Num, Quoted, Op, Param }

record Token(Tk Kind, string Text)
{
    public bool Is(string w) => Kind == Tk.Word && Text.Equals(w, StringComparison.OrdinalIgnoreCase);
    public override string ToString() => Text;
}

static class TSql
{
    public static List<Token> Tokenize(string sql)
    {
        var list = new List<Token>();
        int i = 0, n = sql.Length;
        while (i < n)
        {
            char c = sql[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && sql[i + 1] == '-') { while (i < n && sql[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < n && sql[i + 1] == '*')
            {
                int e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal);
                i = e < 0 ? n : e + 2; continue;
            }
            if ((c == 'N' || c == 'n') && i + 1 < n && sql[i + 1] == '\'') { i++; c = '\''; }
            if (c == '\'')
            {
                var sb = new StringBuilder("'");
                i++;
                while (i < n)
                {
                    if (sql[i] == '\'') { if (i + 1 < n && sql[i + 1] == '\'') { sb.Append("''"); i += 2; continue; } i++; break; }
                    sb.Append(sql[i++]);
                }
                list.Add(new Token(Tk.Str, sb.Append('\'').ToString()));
                continue;
            }
            if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"';
                // The name ends at the first closing bracket, unlike SQL Server, which reads ']]'
                // inside brackets as one ']'.
                int e = sql.IndexOf(close, i + 1);
                if (e < 0) e = n;
                list.Add(new Token(Tk.Quoted, sql.Substring(i + 1, Math.Max(0, e - i - 1))));
                i = e + 1; continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1]) && (list.Count == 0 || list[^1].Kind == Tk.Op)))
            {
                int s = i;
                while (i < n && (char.IsDigit(sql[i]) || sql[i] == '.')) i++;
                if (i < n && (sql[i] == 'e' || sql[i] == 'E') && i + 1 < n && (char.IsDigit(sql[i + 1]) || sql[i + 1] == '-' || sql[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(sql[i])) i++; }
                list.Add(new Token(Tk.Num, sql.Substring(s, i - s)));
                continue;
            }
            if (c == '@' || c == '#' || char.IsLetter(c) || c == '_')
            {
                int s = i;
                i++;
                while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$')) i++;
                var w = sql.Substring(s, i - s);
                list.Add(new Token(c == '@' && !w.StartsWith("@@") ? Tk.Param : Tk.Word, w));
                continue;
            }
            string[] ops = { "<>", "!=", ">=", "<=", "||" };
            var op = ops.FirstOrDefault(o => string.CompareOrdinal(sql, i, o, 0, 2) == 0);
            if (op != null) { list.Add(new Token(Tk.Op, op)); i += 2; continue; }
            list.Add(new Token(Tk.Op, c.ToString()));
            i++;
        }
        return list;
    }

    static readonly string[] Starters = { "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "DECLARE", "USE", "TRUNCATE", "BEGIN", "COMMIT", "ROLLBACK", "PRINT" };

    /// Splits a batch into statements: at ';' and where a new statement keyword begins at depth 0.
    public static List<List<Token>> Split(List<Token> toks)
    {
        var res = new List<List<Token>>();
        var cur = new List<Token>();
        int depth = 0;
        void Flush() { if (cur.Count > 0) res.Add(cur); cur = new List<Token>(); }
        for (int k = 0; k < toks.Count; k++)
        {
            var t = toks[k];
            if (t.Kind == Tk.Op && t.Text == "(") depth++;
            if (t.Kind == Tk.Op && t.Text == ")") depth--;
            if (t.Kind == Tk.Op && t.Text == ";" && depth <= 0) { Flush(); depth = 0; continue; }
            if (depth == 0 && cur.Count > 0 && t.Kind == Tk.Word && NewStatement(cur, t, k > 0 ? toks[k - 1] : null)) Flush();
            cur.Add(t);
        }
        Flush();
        return res;
    }

    static bool NewStatement(List<Token> cur, Token t, Token prev)
    {
        var first = cur[0];
        if (t.Is("SELECT"))
        {
            if (prev != null && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT") || prev.Is("AS"))) return false;
            if (first.Is("INSERT") && !cur.Any(x => x.Is("VALUES"))) return false;
            if (first.Is("CREATE") || first.Is("ALTER") || first.Is("DECLARE")) return false;
            return true;
        }
        if (t.Is("SET"))
        {
            if (first.Is("UPDATE") && !cur.Any(x => x.Is("SET"))) return false;
            return !(first.Is("UPDATE") || first.Is("ALTER"));
        }
        if (t.Is("DELETE") || t.Is("UPDATE") || t.Is("INSERT"))
            if (prev != null && prev.Is("ON")) return false;
        if (t.Is("BEGIN") && (first.Is("BEGIN") || first.Is("COMMIT") || first.Is("ROLLBACK"))) return false;
        if ((t.Is("COMMIT") || t.Is("ROLLBACK")) && first.Is("BEGIN") && cur.Count == 1) return false;
        return Starters.Any(t.Is) && !(prev != null && prev.Kind == Tk.Op && prev.Text == ".");
    }

    public static string Join(IEnumerable<Token> toks)
    {
        var sb = new StringBuilder();
        foreach (var t in toks)
        {
            if (sb.Length > 0) sb.Append(' ');
            sb.Append(t.Kind == Tk.Quoted ? "\"" + t.Text.Replace("\"", "\"\"") + "\"" : t.Text);
        }
        return sb.ToString();
    }

    static int Close(List<Token> t, int open)
    {
        int d = 0;
        for (int k = open; k < t.Count; k++)
        {
            if (t[k].Text == "(" && t[k].Kind == Tk.Op) d++;
            else if (t[k].Text == ")" && t[k].Kind == Tk.Op && --d == 0) return k;
        }
        return t.Count - 1;
    }

    static bool Dot(List<Token> t, int k) => k >= 0 && k < t.Count && t[k].Kind == Tk.Op && t[k].Text == ".";
    static bool Name(List<Token> t, int k) => k >= 0 && k < t.Count && (t[k].Kind == Tk.Word || t[k].Kind == Tk.Quoted);

    /// <summary>
    /// LENGTH counts trailing spaces, which SQL Server's LEN ignores, and the date renames give
    /// local time for GETUTCDATE.
    /// </summary>
    static readonly Dictionary<string, string> Renames = new(StringComparer.OrdinalIgnoreCase)
    {
        ["ISNULL"] = "IFNULL", ["LEN"] = "LENGTH", ["SUBSTRING"] = "SUBSTR", ["SCOPE_IDENTITY"] = "last_insert_rowid",
        ["GETUTCDATE"] = "GETDATE", ["SYSDATETIME"] = "GETDATE", ["CEILING"] = "CEIL",
    };

    /// Rewrites one statement's tokens into SQLite. The session resolves database-qualified names.
    public static List<Token> Rewrite(List<Token> s, Func<string, string, string> objectName, Func<string, bool> textParam)
    {
        var t = new List<Token>(s);
        bool Text(int k) => k >= 0 && k < t.Count && (t[k].Kind == Tk.Str || t[k].Kind == Tk.Param && textParam(t[k].Text));
        // multi-part names: DB.dbo.T, DB..T, dbo.T, master.sys.databases, sys.tables
        for (int k = 0; k < t.Count; k++)
        {
            if (!Name(t, k) || Dot(t, k - 1)) continue;
            if (Dot(t, k + 1) && Name(t, k + 2) && Dot(t, k + 3) && Name(t, k + 4))
            {
                var rep = objectName(t[k].Text, t[k + 2].Text + "." + t[k + 4].Text);
                if (rep != null) { t.RemoveRange(k, 5); t.InsertRange(k, Tokenize(rep)); continue; }
            }
            if (Dot(t, k + 1) && Dot(t, k + 2) && Name(t, k + 3))
            {
                var rep = objectName(t[k].Text, t[k + 3].Text);
                if (rep != null) { t.RemoveRange(k, 4); t.InsertRange(k, Tokenize(rep)); continue; }
            }
            if (Dot(t, k + 1) && Name(t, k + 2))
            {
                var rep = objectName(null, t[k].Text + "." + t[k + 2].Text);
                if (rep != null) { t.RemoveRange(k, 3); t.InsertRange(k, Tokenize(rep)); }
            }
        }
        for (int k = 0; k < t.Count; k++)
        {
            var w = t[k];
            if (w.Kind == Tk.Str && DateLiteral.IsMatch(w.Text))
                t[k] = new Token(Tk.Str, "'" + DateTime.Parse(w.Text.Trim('\''), System.Globalization.CultureInfo.InvariantCulture).ToString(Functions.DateFormat, System.Globalization.CultureInfo.InvariantCulture) + "'");
            // '+' becomes concatenation when either side is text, so 1 + '2' gives '12' here,
            // where SQL Server converts '2' to a number and gives 3.
            if (w.Kind == Tk.Op && w.Text == "+" && (Text(k - 1) || Text(k + 1))) t[k] = new Token(Tk.Op, "||");
            if (s[0].Is("CREATE") && w.Kind == Tk.Word && CharType.IsMatch(w.Text) && k >= 2 && Name(t, k - 1) && (t[k - 2].Text == "(" || t[k - 2].Text == ","))
            {
                int e = k + 1 < t.Count && t[k + 1].Text == "(" ? Close(t, k + 1) : k, j = e + 1;
                while (j < t.Count && t[j].Text != "," && t[j].Text != ")" && !t[j].Is("COLLATE")) j++;
                // Character columns in CREATE get NOCASE unless a collation follows, and any named
                // collation is also turned into NOCASE further on, so no column compares
                // case-sensitively as a SQL Server case-sensitive collation would.
                if (j >= t.Count || !t[j].Is("COLLATE")) t.InsertRange(e + 1, new[] { new Token(Tk.Word, "COLLATE"), new Token(Tk.Word, "NOCASE") });
            }
            bool call = k + 1 < t.Count && t[k + 1].Text == "(";
            if (w.Kind == Tk.Word && call && !Dot(t, k - 1) && Renames.TryGetValue(w.Text, out var r)) t[k] = new Token(Tk.Word, r);
            else if (w.Is("@@IDENTITY")) t[k] = new Token(Tk.Word, "last_insert_rowid()");
            else if (w.Is("CHARINDEX") && call)
            {
                // CHARINDEX(a, b) -> INSTR(b, a)
                int e = Close(t, k + 1), comma = TopComma(t, k + 1, e);
                if (comma > 0)
                {
                    var a = t.GetRange(k + 2, comma - k - 2); var b = t.GetRange(comma + 1, e - comma - 1);
                    t.RemoveRange(k, e - k + 1);
                    var n = new List<Token> { new(Tk.Word, "INSTR"), new(Tk.Op, "(") };
                    n.AddRange(b); n.Add(new(Tk.Op, ",")); n.AddRange(a); n.Add(new(Tk.Op, ")"));
                    t.InsertRange(k, n);
                }
            }
            else if (w.Is("CONVERT") && call)
            {
                // CONVERT(type, x [, style]) -> TSQL_CONVERT('type', x [, style])
                int e = Close(t, k + 1), comma = TopComma(t, k + 1, e);
                if (comma > 0)
                {
                    var type = Join(t.GetRange(k + 2, comma - k - 2)).Replace(" ", "").Replace("'", "");
                    t.RemoveRange(k + 2, comma - k - 2);
                    t.Insert(k + 2, new Token(Tk.Str, "'" + type + "'"));
                    t[k] = new Token(Tk.Word, "TSQL_CONVERT");
                }
            }
            else if (w.Is("CAST") && call)
            {
                // CAST(x AS datetime) -> TSQL_CONVERT('datetime', x): SQLite would read the text as a number
                int e = Close(t, k + 1), a = t.FindLastIndex(e, e - k, x => x.Is("AS"));
                if (a > k + 2 && t[a + 1].Text.Contains("date", StringComparison.OrdinalIgnoreCase))
                {
                    var type = t[a + 1].Text;
                    t.RemoveRange(a, e - a);
                    t.InsertRange(k + 2, new[] { new Token(Tk.Str, "'" + type + "'"), new Token(Tk.Op, ",") });
                    t[k] = new Token(Tk.Word, "TSQL_CONVERT");
                }
            }
            else if (w.Is("WITH") && call && k + 2 < t.Count && t[k + 2].Is("NOLOCK"))
            {
                // Only a hint list that starts with NOLOCK is removed, and SQLite readers still
                // see no uncommitted data, unlike NOLOCK in SQL Server.
                t.RemoveRange(k, Close(t, k + 1) - k + 1); k--;
            }
            else if (w.Is("TOP") && k > 0 && (t[k - 1].Is("SELECT") || t[k - 1].Is("DISTINCT")))
            {
                // SELECT TOP n ... -> SELECT ... LIMIT n, at the end of this SELECT's scope
                int cnt = 2;
                List<Token> n;
                // Only the count moves into LIMIT; PERCENT and WITH TIES are not translated.
                if (t[k + 1].Text == "(") { int e = Close(t, k + 1); n = t.GetRange(k + 1, e - k); cnt = e - k + 1; }
                else n = new List<Token> { t[k + 1] };
                int d = 0, end = t.Count;
                for (int j = k + cnt; j < t.Count; j++)
                {
                    if (t[j].Text == "(" && t[j].Kind == Tk.Op) d++;
                    if (t[j].Text == ")" && t[j].Kind == Tk.Op && --d < 0) { end = j; break; }
                }
                t.Insert(end, new Token(Tk.Word, "LIMIT"));
                t.InsertRange(end + 1, n);
                t.RemoveRange(k, cnt); k--;
            }
            else if (w.Is("IDENTITY") && call)
            {
                // <type> IDENTITY(a,b) -> INTEGER PRIMARY KEY AUTOINCREMENT
                int e = Close(t, k + 1);
                // The seed and increment are dropped, so AUTOINCREMENT counts from 1 by one, and
                // IDENTITY(100,10) does not start at 100 as it would in SQL Server.
                t.RemoveRange(k, e - k + 1);
                int ts = k - 1;
                if (ts > 0 && t[ts].Text == ")") { while (ts > 0 && t[ts].Text != "(") ts--; ts--; }
                t.RemoveRange(ts, k - ts);
                t.InsertRange(ts, Tokenize("INTEGER PRIMARY KEY AUTOINCREMENT"));
                for (int j = ts + 4; j + 1 < t.Count && t[j].Text != ","; j++)
                    if (t[j].Is("PRIMARY") && t[j + 1].Is("KEY")) { t.RemoveRange(j, 2); j--; }
                k = ts + 3;
            }
            else if (w.Is("CLUSTERED") || w.Is("NONCLUSTERED")) { t.RemoveAt(k); k--; }
            else if (w.Is("COLLATE") && k + 1 < t.Count) t[k + 1] = new Token(Tk.Word, "NOCASE");
            else if (w.Is("MAX") && k > 0 && t[k - 1].Text == "(" && !call) t[k] = new Token(Tk.Num, "-1");
            else if (w.Is("ON") && k + 1 < t.Count && t[k + 1].Text.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) && k + 2 == t.Count) { t.RemoveRange(k, 2); }
        }
        return t;
    }

    static readonly System.Text.RegularExpressions.Regex DateLiteral = new(@"^'\d{4}-\d{2}-\d{2}([ T]\d{2}:\d{2}(:\d{2}(\.\d{1,7})?)?)?'$");
    static readonly System.Text.RegularExpressions.Regex CharType = new("^(n?(var)?char|n?text|sysname)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase);

    /// The declared type of each top-level select item that is a CAST or CONVERT, null for the others;
    /// null when the list holds a '*'.
    public static string[] CastTypes(List<Token> t)
    {
        int k = t.FindIndex(x => x.Is("SELECT"));
        if (k < 0) return null;
        var items = new List<string>();
        int d = 0, start = k + 1;
        for (int j = k + 1; j <= t.Count; j++)
        {
            bool end = j == t.Count || d == 0 && (t[j].Is("FROM") || t[j].Is("WHERE") || t[j].Is("ORDER") || t[j].Is("LIMIT") || t[j].Is("UNION"));
            if (end || d == 0 && t[j].Text == "," && t[j].Kind == Tk.Op)
            {
                var item = t.GetRange(start, j - start);
                if (item.Any(x => x.Text == "*" && x.Kind == Tk.Op) && item.Count <= 3) return null;
                string type = null;
                if (item.Count > 3 && item[0].Is("CAST") && item[1].Text == "(")
                {
                    int e = Close(item, 1), a = item.FindLastIndex(e, x => x.Is("AS"));
                    if (a > 1) type = Join(item.GetRange(a + 1, e - a - 1)).Replace(" ", "");
                }
                else if (item.Count > 3 && item[0].Is("TSQL_CONVERT")) type = item[2].Text.Trim('\'');
                items.Add(type);
                if (end) break;
                start = j + 1;
                continue;
            }
            if (t[j].Text == "(" && t[j].Kind == Tk.Op) d++;
            if (t[j].Text == ")" && t[j].Kind == Tk.Op) d--;
        }
        return items.ToArray();
    }

    static int TopComma(List<Token> t, int open, int close)
    {
        int d = 0;
        for (int k = open + 1; k < close; k++)
        {
            if (t[k].Text == "(" && t[k].Kind == Tk.Op) d++;
            else if (t[k].Text == ")" && t[k].Kind == Tk.Op) d--;
            else if (d == 0 && t[k].Text == "," && t[k].Kind == Tk.Op) return k;
        }
        return -1;
    }
}
