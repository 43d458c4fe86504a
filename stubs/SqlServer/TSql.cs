// Part of the SQL Server stand-in: turns a T-SQL batch into SQLite statements. It works on tokens:
// splits the batch into statements (T-SQL needs no semicolons), and rewrites what SQLite spells
// otherwise (TOP, ISNULL, CONVERT/CAST, [dbo]., N'', string +, IDENTITY and computed columns, ALTER TABLE ADD).
using System.Text;

namespace SqlServerStandIn
{
    public enum TokKind { Word, Quoted, Str, Num, Param, Op }

    public sealed class Tok
    {
        public TokKind Kind;
        public string Text;
        public Tok(TokKind kind, string text) { Kind = kind; Text = text; }
        public bool Is(string word) => Kind == TokKind.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
        public bool IsOp(string op) => Kind == TokKind.Op && Text == op;
        public string Name => Kind == TokKind.Quoted ? Text.Substring(1, Text.Length - 2) : Text;
        public override string ToString() => Text;
    }

    // One statement, ready for SQLite. Kind is the first keyword (SELECT, INSERT, ..., NOOP,
    // BEGIN, COMMIT, ROLLBACK); TypeHints holds the type named by a CONVERT/CAST that makes up a
    // whole column of the outer select list, by position.
    public sealed class Statement
    {
        public string Kind;
        public string Sql;
        public Dictionary<int, string> TypeHints = new Dictionary<int, string>();
    }

    public static class TSql
    {
        static readonly HashSet<string> Starters = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "SET", "USE", "PRINT", "BEGIN", "COMMIT", "ROLLBACK", "TRUNCATE", "DECLARE", "EXEC", "EXECUTE" };

        static readonly HashSet<string> TextTypes = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "nvarchar", "varchar", "nchar", "char", "ntext", "text", "sysname", "xml" };

        static readonly HashSet<string> DateTypes = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "datetime", "smalldatetime", "date", "datetime2" };

        static readonly HashSet<string> TextFunctions = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "ltrim", "rtrim", "upper", "lower", "substring", "substr", "tsql_left", "tsql_right", "replace", "space", "char", "nchar", "replicate", "str" };

        public static bool IsTextType(string type) => TextTypes.Contains(BaseType(type));
        public static bool IsDateType(string type) => DateTypes.Contains(BaseType(type));
        public static string BaseType(string type)
        {
            int p = type.IndexOf('(');
            return (p < 0 ? type : type.Substring(0, p)).Trim().Trim('[', ']');
        }

        public static List<Tok> Tokenize(string sql)
        {
            var toks = new List<Tok>();
            int i = 0, n = sql.Length;
            while (i < n)
            {
                char c = sql[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && sql[i + 1] == '-') { while (i < n && sql[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && sql[i + 1] == '*')
                {
                    int end = sql.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = end < 0 ? n : end + 2;
                    continue;
                }
                if ((c == 'N' || c == 'n') && i + 1 < n && sql[i + 1] == '\'') { i++; c = '\''; }
                if (c == '\'')
                {
                    var sb = new StringBuilder("'");
                    i++;
                    while (i < n)
                    {
                        if (sql[i] == '\'')
                        {
                            if (i + 1 < n && sql[i + 1] == '\'') { sb.Append("''"); i += 2; continue; }
                            i++;
                            break;
                        }
                        sb.Append(sql[i++]);
                    }
                    toks.Add(new Tok(TokKind.Str, sb.Append('\'').ToString()));
                    continue;
                }
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"';
                    int end = sql.IndexOf(close, i + 1);
                    if (end < 0) end = n - 1;
                    toks.Add(new Tok(TokKind.Quoted, "[" + sql.Substring(i + 1, end - i - 1) + "]"));
                    i = end + 1;
                    continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
                {
                    int s = i;
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '.')) i++;
                    toks.Add(new Tok(TokKind.Num, sql.Substring(s, i - s)));
                    continue;
                }
                if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
                {
                    int s = i;
                    i++;
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$')) i++;
                    string w = sql.Substring(s, i - s);
                    toks.Add(new Tok(w[0] == '@' ? TokKind.Param : TokKind.Word, w));
                    continue;
                }
                string two = i + 1 < n ? sql.Substring(i, 2) : "";
                if (two == "<>" || two == "<=" || two == ">=" || two == "!=" || two == "||")
                {
                    toks.Add(new Tok(TokKind.Op, two));
                    i += 2;
                    continue;
                }
                toks.Add(new Tok(TokKind.Op, c.ToString()));
                i++;
            }
            return toks;
        }

        public static List<List<Tok>> Split(List<Tok> toks)
        {
            var result = new List<List<Tok>>();
            var cur = new List<Tok>();
            int depth = 0;
            bool sawValues = false, sawSet = false;
            foreach (var t in toks)
            {
                if (t.IsOp("(")) depth++;
                if (t.IsOp(")")) depth--;
                if (depth == 0 && t.IsOp(";"))
                {
                    if (cur.Count > 0) result.Add(cur);
                    cur = new List<Tok>();
                    sawValues = sawSet = false;
                    continue;
                }
                if (depth == 0 && cur.Count > 0 && t.Kind == TokKind.Word && Starters.Contains(t.Text) && !Continues(cur, t, sawValues, sawSet))
                {
                    result.Add(cur);
                    cur = new List<Tok>();
                    sawValues = sawSet = false;
                }
                if (depth == 0 && t.Is("VALUES")) sawValues = true;
                if (depth == 0 && t.Is("SET")) sawSet = true;
                cur.Add(t);
            }
            if (cur.Count > 0) result.Add(cur);
            return result;
        }

        static bool Continues(List<Tok> cur, Tok t, bool sawValues, bool sawSet)
        {
            Tok first = cur[0], prev = cur[cur.Count - 1];
            if (t.Is("SELECT"))
            {
                if (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT") || prev.Is("AS")) return true;
                if (first.Is("INSERT") && !sawValues) return true;
                return false;
            }
            if (t.Is("SET")) return (first.Is("UPDATE") && !sawSet) || prev.Is("ON") || first.Is("ALTER") && cur.Count < 2;
            if (t.Is("DELETE") || t.Is("UPDATE")) return prev.Is("ON") || prev.Is("FOR") || prev.Is("AFTER") || prev.Is(",");
            if (t.Is("BEGIN") || t.Is("COMMIT") || t.Is("ROLLBACK")) return false;
            return false;
        }

        public static List<Statement> Translate(string batch, Func<string, bool> isTextColumn, Func<string, string> paramType)
        {
            var list = new List<Statement>();
            // Lines holding only GO are dropped here. SQL Server itself rejects GO, which is a
            // batch separator that client tools remove before sending.
            var lines = batch.Split('\n').Where(l => !l.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase));
            foreach (var stmt in Split(Tokenize(string.Join("\n", lines))))
                list.AddRange(TranslateOne(stmt, isTextColumn, paramType));
            return list;
        }

        static IEnumerable<Statement> TranslateOne(List<Tok> t, Func<string, bool> isTextColumn, Func<string, string> paramType)
        {
            string kind = t[0].Text.ToUpperInvariant();
            // SET, USE, PRINT and DECLARE do nothing here. In SQL Server they change session
            // options, switch the current database, send a message or declare a variable.
            if (kind == "SET" || kind == "USE" || kind == "PRINT" || kind == "DECLARE")
            {
                yield return new Statement { Kind = "NOOP" };
                yield break;
            }
            if (kind == "BEGIN" || kind == "COMMIT" || kind == "ROLLBACK")
            {
                yield return new Statement { Kind = kind };
                yield break;
            }
            if (kind == "CREATE" && t.Count > 1 && t[1].Is("TABLE"))
            {
                yield return new Statement { Kind = "CREATE", Sql = CreateTable(t) };
                yield break;
            }
            if (kind == "ALTER" && t.Count > 3 && t[1].Is("TABLE"))
            {
                // ALTER TABLE ... ALTER COLUMN changes nothing here, whereas SQL Server changes
                // the column's type or nullability and checks the existing rows.
                if (t[3].Is("ALTER"))
                {
                    yield return new Statement { Kind = "NOOP" }; // SQLite keeps any value in any column
                    yield break;
                }
                if (t[3].Is("ADD"))
                {
                    string table = Emit(StripDbo(t.GetRange(2, 1)));
                    foreach (var col in SplitTop(t.GetRange(4, t.Count - 4), ","))
                    {
                        var c = col;
                        if (c.Count > 0 && c[0].Is("COLUMN")) c = c.GetRange(1, c.Count - 1);
                        yield return new Statement { Kind = "ALTER", Sql = "ALTER TABLE " + table + " ADD COLUMN " + ColumnDef(c, out _) };
                    }
                    yield break;
                }
            }
            var toks = Rewrite(StripDbo(t), isTextColumn, paramType);
            if (kind == "DELETE" && toks.Count > 1 && !toks[1].Is("FROM")) toks.Insert(1, new Tok(TokKind.Word, "FROM"));
            var result = new Statement { Kind = kind, Sql = Emit(toks) };
            if (kind == "SELECT") result.TypeHints = Hints(toks);
            yield return result;
        }

        static List<Tok> StripDbo(List<Tok> t)
        {
            var r = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                if ((t[i].Kind == TokKind.Quoted || t[i].Kind == TokKind.Word) && t[i].Name.Equals("dbo", StringComparison.OrdinalIgnoreCase)
                    && i + 1 < t.Count && t[i + 1].IsOp(".")) { i++; continue; }
                r.Add(t[i]);
            }
            return r;
        }

        static List<List<Tok>> SplitTop(List<Tok> t, string sep)
        {
            var parts = new List<List<Tok>>();
            var cur = new List<Tok>();
            int depth = 0;
            foreach (var x in t)
            {
                if (x.IsOp("(")) depth++;
                if (x.IsOp(")")) depth--;
                if (depth == 0 && x.IsOp(sep)) { parts.Add(cur); cur = new List<Tok>(); continue; }
                cur.Add(x);
            }
            if (cur.Count > 0) parts.Add(cur);
            return parts;
        }

        static int Close(List<Tok> t, int open)
        {
            int depth = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) depth++;
                if (t[i].IsOp(")") && --depth == 0) return i;
            }
            return t.Count - 1;
        }

        static string CreateTable(List<Tok> t)
        {
            int open = t.FindIndex(x => x.IsOp("("));
            string name = Emit(StripDbo(t.GetRange(2, open - 2)));
            var defs = SplitTop(t.GetRange(open + 1, Close(t, open) - open - 1), ",");
            var cols = new List<string>();
            string identity = null;
            foreach (var d in defs)
            {
                // Of the table-level constraints, only PRIMARY KEY and UNIQUE are kept. FOREIGN
                // KEY and named CHECK constraints are dropped, so unlike SQL Server they are not
                // enforced.
                if (d[0].Is("CONSTRAINT") || d[0].Is("PRIMARY") || d[0].Is("UNIQUE") || d[0].Is("FOREIGN"))
                {
                    int k = d.FindIndex(x => x.Is("KEY"));
                    bool primary = d.Any(x => x.Is("PRIMARY"));
                    var keyCols = d.Skip(k + 1).Where(x => x.Kind == TokKind.Word || x.Kind == TokKind.Quoted)
                        .Where(x => !x.Is("CLUSTERED") && !x.Is("NONCLUSTERED") && !x.Is("ASC") && !x.Is("DESC")).Select(x => x.Name).ToList();
                    if (primary && identity != null && keyCols.Count == 1 && keyCols[0].Equals(identity, StringComparison.OrdinalIgnoreCase)) continue;
                    if (primary || d.Any(x => x.Is("UNIQUE"))) cols.Add((primary ? "PRIMARY KEY (" : "UNIQUE (") + string.Join(", ", keyCols.Select(c => "[" + c + "]")) + ")");
                    continue;
                }
                string def = ColumnDef(d, out bool isIdentity);
                if (isIdentity) identity = d[0].Name;
                cols.Add(def);
            }
            return "CREATE TABLE " + name + " (" + string.Join(", ", cols) + ")";
        }

        // name type [IDENTITY(s,i)] [NULL | NOT NULL] [DEFAULT x] [PRIMARY KEY] ..., or name AS (expression)
        static string ColumnDef(List<Tok> d, out bool isIdentity)
        {
            string name = "[" + d[0].Name + "]";
            isIdentity = false;
            if (d[1].Is("AS")) return name + " AS " + Emit(Rewrite(d.GetRange(2, d.Count - 2), c => false, p => null)); // a computed column
            int i = 1;
            string type = d[i++].Name;
            if (i < d.Count && d[i].IsOp("("))
            {
                int c = Close(d, i);
                string size = Emit(d.GetRange(i + 1, c - i - 1));
                if (!size.Equals("max", StringComparison.OrdinalIgnoreCase)) type += "(" + size + ")"; // no size: max
                i = c + 1;
            }
            var rest = d.GetRange(i, d.Count - i);
            isIdentity = rest.Any(x => x.Is("IDENTITY"));
            // Any IDENTITY column becomes SQLite's integer primary key, so its declared type, seed
            // and increment are ignored and it becomes the table's key. In SQL Server,
            // IDENTITY(s,i) starts at s, steps by i and does not by itself make the column a key.
            if (isIdentity) return name + " integer PRIMARY KEY AUTOINCREMENT";
            var sb = new StringBuilder(name + " " + type.ToLowerInvariant());
            for (int k = 0; k < rest.Count; k++)
            {
                if (rest[k].Is("CLUSTERED") || rest[k].Is("NONCLUSTERED")) continue;
                if (rest[k].Is("CONSTRAINT")) { k++; continue; }
                sb.Append(' ').Append(rest[k].Text);
            }
            // Text columns are given NOCASE, so their comparisons ignore case. SQL Server instead
            // follows the column's or the database's collation, which may be case-sensitive.
            if (IsTextType(type)) sb.Append(" COLLATE NOCASE");
            else if (IsDateType(type)) sb.Append(" COLLATE TDATE");
            return sb.ToString();
        }

        static List<Tok> Rewrite(List<Tok> input, Func<string, bool> isTextColumn, Func<string, string> paramType)
        {
            var t = new List<Tok>(input);
            // TOP (n) / TOP n [PERCENT] -> LIMIT n at the end of that select.
            for (int i = 0; i < t.Count; i++)
            {
                if (!t[i].Is("TOP")) continue;
                int j = i + 1;
                List<Tok> count;
                if (j < t.Count && t[j].IsOp("(")) { int c = Close(t, j); count = t.GetRange(j + 1, c - j - 1); j = c + 1; }
                else { count = t.GetRange(j, 1); j++; }
                bool percent = j < t.Count && t[j].Is("PERCENT");
                if (percent) j++;
                t.RemoveRange(i, j - i);
                // With PERCENT the TOP clause is only removed, so every row comes back, whereas
                // SQL Server returns just that percentage of the rows.
                if (percent) continue;
                int depth = 0, end = t.Count;
                for (int k = i; k < t.Count; k++)
                {
                    if (t[k].IsOp("(")) depth++;
                    if (t[k].IsOp(")") && --depth < 0) { end = k; break; }
                    if (depth == 0 && (t[k].Is("UNION") || t[k].Is("EXCEPT") || t[k].Is("INTERSECT"))) { end = k; break; }
                }
                var limit = new List<Tok> { new Tok(TokKind.Word, "LIMIT") };
                limit.AddRange(count);
                t.InsertRange(end, limit);
                i--;
            }
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                bool call = i + 1 < t.Count && t[i + 1].IsOp("(");
                if (x.Kind == TokKind.Word && call)
                {
                    string w = x.Text.ToUpperInvariant();
                    if (w == "ISNULL") t[i] = new Tok(TokKind.Word, "IFNULL");
                    else if (w == "LEFT" || w == "RIGHT") t[i] = new Tok(TokKind.Word, "tsql_" + w.ToLowerInvariant());
                    else if (w == "SCOPE_IDENTITY") t[i] = new Tok(TokKind.Word, "last_insert_rowid");
                    else if (w == "CONVERT") ConvertCall(t, i);
                    else if (w == "CAST") CastCall(t, i);
                    else if (w == "DATEADD" || w == "DATEDIFF" || w == "DATEPART" || w == "DATENAME")
                        t[i + 2] = new Tok(TokKind.Str, "'" + t[i + 2].Name.ToLowerInvariant() + "'");
                }
                else if (x.Kind == TokKind.Param && x.Text.StartsWith("@@"))
                {
                    // @@ROWCOUNT maps to SQLite's changes(), which counts only rows changed by the
                    // last INSERT, UPDATE or DELETE; in SQL Server it also gives the number of
                    // rows a SELECT returned. Other @@ variables are left as written.
                    string g = x.Text.ToUpperInvariant();
                    if (g == "@@IDENTITY") t.InsertRange(i, new[] { new Tok(TokKind.Word, "last_insert_rowid"), new Tok(TokKind.Op, "(") });
                    else if (g == "@@ROWCOUNT") t.InsertRange(i, new[] { new Tok(TokKind.Word, "changes"), new Tok(TokKind.Op, "(") });
                    else continue;
                    t[i + 2] = new Tok(TokKind.Op, ")");
                }
            }
            for (int i = 0; i < t.Count; i++)
            {
                // '+' becomes '||' only when a neighbouring operand looks like text to Stringy.
                // SQL Server chooses between concatenation and addition from the operands' data
                // types, so an operand not recognised as text here is added numerically by SQLite.
                if (t[i].IsOp("+") && i > 0 && (Stringy(t, i - 1, false, isTextColumn, paramType) || Stringy(t, i + 1, true, isTextColumn, paramType)))
                    t[i] = new Tok(TokKind.Op, "||");
            }
            return t;
        }

        // CONVERT(type, expr [, style]) -> tsql_convert('type', expr [, style])
        static void ConvertCall(List<Tok> t, int i)
        {
            int open = i + 1, close = Close(t, open);
            int comma = open + 1;
            int depth = 0;
            for (; comma < close; comma++)
            {
                if (t[comma].IsOp("(")) depth++;
                if (t[comma].IsOp(")")) depth--;
                if (depth == 0 && t[comma].IsOp(",")) break;
            }
            string type = Emit(t.GetRange(open + 1, comma - open - 1)).Replace(" ", "").Trim('[', ']');
            t.RemoveRange(open + 1, comma - open - 1);
            t.Insert(open + 1, new Tok(TokKind.Str, "'" + type.ToLowerInvariant() + "'"));
            t[i] = new Tok(TokKind.Word, "tsql_convert");
        }

        // CAST(expr AS type) -> tsql_convert('type', expr)
        static void CastCall(List<Tok> t, int i)
        {
            int open = i + 1, close = Close(t, open), depth = 0, asAt = -1;
            for (int k = open + 1; k < close; k++)
            {
                if (t[k].IsOp("(")) depth++;
                if (t[k].IsOp(")")) depth--;
                if (depth == 0 && t[k].Is("AS")) asAt = k;
            }
            if (asAt < 0) return;
            string type = Emit(t.GetRange(asAt + 1, close - asAt - 1)).Replace(" ", "").Trim('[', ']');
            t.RemoveRange(asAt, close - asAt);
            t.InsertRange(open + 1, new[] { new Tok(TokKind.Str, "'" + type.ToLowerInvariant() + "'"), new Tok(TokKind.Op, ",") });
            t[i] = new Tok(TokKind.Word, "tsql_convert");
        }

        // Whether the operand of '+' that starts (forward) or ends (backward) at i is text.
        static bool Stringy(List<Tok> t, int i, bool forward, Func<string, bool> isTextColumn, Func<string, string> paramType)
        {
            if (i < 0 || i >= t.Count) return false;
            var x = t[i];
            if (x.Kind == TokKind.Str) return true;
            if (x.Kind == TokKind.Param) return IsTextType(paramType(x.Text) ?? "int");
            if (!forward && x.IsOp(")"))
            {
                int depth = 0, k = i;
                for (; k >= 0; k--)
                {
                    if (t[k].IsOp(")")) depth++;
                    if (t[k].IsOp("(") && --depth == 0) break;
                }
                if (k > 0 && t[k - 1].Kind == TokKind.Word) return CallIsText(t, k - 1, isTextColumn, paramType);
                return k >= 0 && Stringy(t, i - 1, false, isTextColumn, paramType);
            }
            if (forward && x.IsOp("(")) return Stringy(t, i + 1, true, isTextColumn, paramType);
            if (forward && x.Kind == TokKind.Word && i + 1 < t.Count && t[i + 1].IsOp("(")) return CallIsText(t, i, isTextColumn, paramType);
            if (x.Kind == TokKind.Word || x.Kind == TokKind.Quoted)
            {
                int last = i;
                if (forward) while (last + 2 < t.Count && t[last + 1].IsOp(".")) last += 2;
                return isTextColumn(t[last].Name);
            }
            return false;
        }

        static bool CallIsText(List<Tok> t, int nameAt, Func<string, bool> isTextColumn, Func<string, string> paramType)
        {
            string name = t[nameAt].Text;
            if (TextFunctions.Contains(name)) return true;
            if (name.Equals("tsql_convert", StringComparison.OrdinalIgnoreCase)) return IsTextType(t[nameAt + 2].Text.Trim('\''));
            if (name.Equals("IFNULL", StringComparison.OrdinalIgnoreCase) || name.Equals("COALESCE", StringComparison.OrdinalIgnoreCase))
                return Stringy(t, nameAt + 2, true, isTextColumn, paramType);
            return false;
        }

        static Dictionary<int, string> Hints(List<Tok> t)
        {
            var hints = new Dictionary<int, string>();
            int start = 1;
            if (start < t.Count && (t[start].Is("DISTINCT") || t[start].Is("ALL"))) start++;
            int depth = 0, end = t.Count;
            for (int k = start; k < t.Count; k++)
            {
                if (t[k].IsOp("(")) depth++;
                if (t[k].IsOp(")")) depth--;
                if (depth == 0 && (t[k].Is("FROM") || t[k].Is("LIMIT") || t[k].Is("UNION") || t[k].Is("WHERE") || t[k].Is("ORDER"))) { end = k; break; }
            }
            var items = SplitTop(t.GetRange(start, end - start), ",");
            for (int n = 0; n < items.Count; n++)
            {
                var item = items[n];
                int p = 0;
                while (p < item.Count && item[p].IsOp("(")) p++;
                if (p + 2 < item.Count && item[p].Is("tsql_convert") && Close(item, p + 1) >= item.Count - 3)
                    hints[n] = item[p + 2].Text.Trim('\'');
            }
            return hints;
        }

        public static string Emit(List<Tok> t)
        {
            var sb = new StringBuilder();
            for (int i = 0; i < t.Count; i++)
            {
                if (i > 0 && !t[i].IsOp(".") && !t[i - 1].IsOp(".")) sb.Append(' ');
                sb.Append(t[i].Text);
            }
            return sb.ToString();
        }
    }
}
