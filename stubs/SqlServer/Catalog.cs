// Part of the SQL Server stand-in: a catalog is a SQLite file in the data folder. This file runs
// translated statements on it, with the T-SQL functions SQLite lacks, and reports each result with
// the SQL Server type of every column (from its declared type, a CONVERT/CAST, or its values).
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    public sealed class SqlError
    {
        public int Number;
        public string Message;
    }

    public sealed class Column
    {
        public string Name;
        public string Type; // a SQL Server type name: int, bit, nvarchar(50), datetime, ...
    }

    public sealed class Result
    {
        public string Kind;
        public List<Column> Columns;
        public List<object[]> Rows;
        public int RowsAffected = -1;
        public SqlError Error;
    }

    public sealed class Param
    {
        public string Type;
        public object Value;
    }

    public sealed class CatalogStore
    {
        readonly string folder, schema;
        public readonly string DefaultDatabase;
        static readonly object CreateLock = new object();

        public CatalogStore(string folder, string schema, string defaultDatabase)
        {
            this.folder = folder;
            this.schema = schema;
            DefaultDatabase = defaultDatabase;
            Directory.CreateDirectory(folder);
        }

        public Catalog Open(string database)
        {
            if (string.IsNullOrEmpty(database)) database = DefaultDatabase;
            string file = Path.Combine(folder, database + ".db");
            lock (CreateLock)
            {
                bool isNew = !File.Exists(file);
                var catalog = new Catalog(file, database);
                if (isNew && schema != null)
                {
                    foreach (var r in catalog.Execute(File.ReadAllText(schema), null))
                        if (r.Error != null) Console.Error.WriteLine("schema: " + r.Error.Message);
                }
                return catalog;
            }
        }
    }

    public sealed class Catalog : IDisposable
    {
        public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly Regex DateText = new Regex(@"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$");
        readonly SqliteConnection conn;
        public readonly string Name;
        HashSet<string> textColumns;
        public bool InTransaction;

        public Catalog(string file, string name)
        {
            Name = name;
            conn = new SqliteConnection("Data Source=" + file + ";Pooling=False");
            conn.Open();
            Run("PRAGMA journal_mode=WAL; PRAGMA busy_timeout=20000;");
            conn.CreateCollation("TDATE", (a, b) =>
                TryDate(a, out var x) && TryDate(b, out var y) ? x.CompareTo(y) : string.Compare(a, b, StringComparison.OrdinalIgnoreCase));
            conn.CreateFunction("getdate", () => DateTime.Now.ToString(DateFormat), false);
            // Gives a lower-case GUID string, whereas SQL Server prints a uniqueidentifier in
            // upper case.
            conn.CreateFunction("newid", () => Guid.NewGuid().ToString(), false);
            conn.CreateFunction("tsql_convert", (string type, object v) => ConvertTo(type, v, null));
            conn.CreateFunction("tsql_convert", (string type, object v, object style) => ConvertTo(type, v, style));
            // A negative length is taken as 0 here, where SQL Server's LEFT and RIGHT raise an
            // invalid-length error.
            conn.CreateFunction("tsql_left", (string s, long n) => s == null ? null : s.Substring(0, (int)Math.Min(Math.Max(n, 0), s.Length)));
            conn.CreateFunction("tsql_right", (string s, long n) => s == null ? null : s.Substring(s.Length - (int)Math.Min(Math.Max(n, 0), s.Length)));
            conn.CreateFunction("len", (string s) => s == null ? (long?)null : s.TrimEnd(' ').Length);
            // Text always counts two bytes a character, as for nvarchar, while SQL Server counts
            // one byte a character for varchar.
            conn.CreateFunction("datalength", (object s) => s == null ? (long?)null : s is byte[] b ? b.Length : Convert.ToString(s, CultureInfo.InvariantCulture).Length * 2);
            conn.CreateFunction("charindex", (string find, string s) => s == null || find == null ? 0L : s.IndexOf(find, StringComparison.OrdinalIgnoreCase) + 1);
            conn.CreateFunction("charindex", (string find, string s, long start) => s == null || find == null ? 0L : s.IndexOf(find, (int)Math.Max(0, Math.Min(start - 1, s.Length)), StringComparison.OrdinalIgnoreCase) + 1);
            // A negative count gives an empty string here, whereas SQL Server's SPACE and
            // REPLICATE return NULL.
            conn.CreateFunction("space", (long n) => new string(' ', (int)Math.Max(n, 0)));
            conn.CreateFunction("replicate", (string s, long n) => s == null ? null : string.Concat(Enumerable.Repeat(s, (int)Math.Max(n, 0))));
            // Always returns a float, where SQL Server's FLOOR and CEILING keep the argument's
            // type, so FLOOR of an int stays an int there.
            conn.CreateFunction("floor", (double? d) => d.HasValue ? Math.Floor(d.Value) : (double?)null);
            conn.CreateFunction("ceiling", (double? d) => d.HasValue ? Math.Ceiling(d.Value) : (double?)null);
            conn.CreateFunction("year", (string d) => Part("year", d));
            conn.CreateFunction("month", (string d) => Part("month", d));
            conn.CreateFunction("day", (string d) => Part("day", d));
            conn.CreateFunction("datepart", (string part, string d) => Part(part, d));
            conn.CreateFunction("datename", (string part, string d) => TryDate(d, out var x) ? (part.StartsWith("m") ? x.ToString("MMMM", CultureInfo.InvariantCulture) : part.StartsWith("w") || part == "dw" ? x.DayOfWeek.ToString() : Part(part, d).ToString()) : null);
            conn.CreateFunction("dateadd", (string part, long n, string d) => TryDate(d, out var x) ? Add(part, n, x).ToString(DateFormat) : null);
            conn.CreateFunction("datediff", (string part, string a, string b) => TryDate(a, out var x) && TryDate(b, out var y) ? Diff(part, x, y) : (long?)null);
        }

        public void Dispose() => conn.Dispose();

        void Run(string sql)
        {
            using var cmd = conn.CreateCommand();
            cmd.CommandText = sql;
            cmd.ExecuteNonQuery();
        }

        public static bool TryDate(string s, out DateTime d)
        {
            d = default;
            if (s == null) return false;
            if (DateTime.TryParseExact(s, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return true;
            return DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)
                || DateTime.TryParse(s, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, out d);
        }

        static string Unit(string part) => part switch
        {
            "yy" or "yyyy" or "year" => "year",
            "qq" or "q" or "quarter" => "quarter",
            "mm" or "m" or "month" => "month",
            "dy" or "y" or "dayofyear" => "dayofyear",
            "dd" or "d" or "day" => "day",
            "wk" or "ww" or "week" => "week",
            "dw" or "w" or "weekday" => "weekday",
            "hh" or "hour" => "hour",
            "mi" or "n" or "minute" => "minute",
            "ss" or "s" or "second" => "second",
            "ms" or "millisecond" => "millisecond",
            _ => part
        };

        static long? Part(string part, string d)
        {
            if (!TryDate(d, out var x)) return null;
            switch (Unit(part))
            {
                case "year": return x.Year;
                case "quarter": return (x.Month - 1) / 3 + 1;
                case "month": return x.Month;
                case "dayofyear": return x.DayOfYear;
                case "day": return x.Day;
                case "week": return CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(x, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case "weekday": return (int)x.DayOfWeek + 1;
                case "hour": return x.Hour;
                case "minute": return x.Minute;
                case "second": return x.Second;
                default: return x.Millisecond;
            }
        }

        static DateTime Add(string part, long n, DateTime x) => Unit(part) switch
        {
            "year" => x.AddYears((int)n),
            "quarter" => x.AddMonths((int)n * 3),
            "month" => x.AddMonths((int)n),
            "week" => x.AddDays(n * 7),
            "hour" => x.AddHours(n),
            "minute" => x.AddMinutes(n),
            "second" => x.AddSeconds(n),
            "millisecond" => x.AddMilliseconds(n),
            _ => x.AddDays(n)
        };

        /// <summary>
        /// Year, quarter, month, week and day count the boundaries crossed, as SQL Server does. The
        /// smaller units measure elapsed time instead: from 10:59 to 11:01 gives 0 hours here and 1
        /// in SQL Server.
        /// </summary>
        static long Diff(string part, DateTime a, DateTime b) => Unit(part) switch
        {
            "year" => b.Year - a.Year,
            "quarter" => (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3,
            "month" => (b.Year - a.Year) * 12 + b.Month - a.Month,
            "week" => (long)Math.Floor((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7),
            "hour" => (long)Math.Floor((b - a).TotalHours) ,
            "minute" => (long)Math.Floor((b - a).TotalMinutes),
            "second" => (long)(b - a).TotalSeconds,
            "millisecond" => (long)(b - a).TotalMilliseconds,
            _ => (long)(b.Date - a.Date).TotalDays
        };

        // The value SQLite keeps for a value of a SQL Server type.
        public static object ConvertTo(string type, object v, object style)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime dt) v = dt.ToString(DateFormat);
            else if (v is bool bl) v = bl ? 1L : 0L;
            else if (v is Guid g) v = g.ToString();
            else if (v is decimal m) v = (double)m;
            string t = TSql.BaseType(type).ToLowerInvariant();
            var inv = CultureInfo.InvariantCulture;
            switch (t)
            {
                case "int": case "bigint": case "smallint": case "tinyint":
                    // A string such as "1.5" is parsed as a decimal and truncated to 1, where SQL
                    // Server fails to convert it to an integer type.
                    if (v is string s0) return s0.Trim().Length == 0 ? 0L : (long)decimal.Parse(s0.Trim(), inv);
                    return (long)Math.Truncate(Convert.ToDouble(v, inv));
                case "bit":
                    // Any other string gives 0 here, where SQL Server fails to convert text that
                    // is neither a number nor TRUE or FALSE.
                    if (v is string sb) return sb.Equals("true", StringComparison.OrdinalIgnoreCase) || (double.TryParse(sb, NumberStyles.Any, inv, out var db) && db != 0) ? 1L : 0L;
                    return Convert.ToDouble(v, inv) != 0 ? 1L : 0L;
                case "float": case "real": case "decimal": case "numeric": case "money": case "smallmoney":
                    if (v is string sd) return double.Parse(sd.Trim(), NumberStyles.Any, inv);
                    return Convert.ToDouble(v, inv);
                case "datetime": case "smalldatetime": case "date": case "datetime2":
                    if (v is string sdt) return TryDate(sdt, out var d) ? (t == "date" ? d.Date : d).ToString(DateFormat) : throw new FormatException("Conversion failed when converting date and/or time from character string.");
                    return new DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v, inv)).ToString(DateFormat);
                case "varbinary": case "binary": case "image":
                    return v is string sbin ? System.Text.Encoding.Unicode.GetBytes(sbin) : v;
                default:
                    if (v is string str)
                    {
                        if (style != null && DateText.IsMatch(str) && TryDate(str, out var ds))
                            return FormatStyle(ds, Convert.ToInt32(style, inv));
                        return str;
                    }
                    if (v is double dbl) return dbl.ToString(inv);
                    return Convert.ToString(v, inv);
            }
        }

        /// <summary>
        /// Styles other than the five listed fall to the default format, while SQL Server has its
        /// own format for many more, such as 104.
        /// </summary>
        static string FormatStyle(DateTime d, int style) => style switch
        {
            101 => d.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture),
            103 => d.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture),
            108 => d.ToString("HH:mm:ss", CultureInfo.InvariantCulture),
            112 => d.ToString("yyyyMMdd", CultureInfo.InvariantCulture),
            120 => d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
            _ => d.ToString("MMM d yyyy h:mmtt", CultureInfo.InvariantCulture)
        };

        bool IsTextColumn(string name)
        {
            if (textColumns == null)
            {
                textColumns = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                var other = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                using var cmd = conn.CreateCommand();
                cmd.CommandText = "SELECT p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table'";
                using var r = cmd.ExecuteReader();
                while (r.Read()) (TSql.IsTextType(r.GetString(1)) ? textColumns : other).Add(r.GetString(0));
                textColumns.ExceptWith(other);
            }
            return textColumns.Contains(name);
        }

        static readonly bool Log = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_LOG") != null;

        public IEnumerable<Result> Execute(string batch, Dictionary<string, Param> parameters)
        {
            if (Log) Console.WriteLine("-- " + batch + (parameters == null ? "" : " -- " + string.Join(", ", parameters.Select(p => p.Key + "=" + p.Value.Value))));
            List<Statement> statements;
            try
            {
                statements = TSql.Translate(batch, IsTextColumn,
                    p => parameters != null && parameters.TryGetValue(p, out var v) ? v.Type : null);
            }
            catch (Exception e)
            {
                statements = null;
                return new[] { new Result { Kind = "ERROR", Error = new SqlError { Number = 102, Message = "Incorrect syntax: " + e.Message } } };
            }
            return Run(statements, parameters);
        }

        IEnumerable<Result> Run(List<Statement> statements, Dictionary<string, Param> parameters)
        {
            foreach (var st in statements)
            {
                Result result;
                try { result = RunOne(st, parameters); }
                catch (SqliteException e) { result = new Result { Kind = st.Kind, Error = Map(e) }; }
                catch (FormatException e) { result = new Result { Kind = st.Kind, Error = new SqlError { Number = 241, Message = e.Message } }; }
                yield return result;
                if (result.Error != null) yield break;
            }
        }

        /// <summary>
        /// Transactions don't nest. A second BEGIN is ignored, so the first COMMIT commits
        /// everything, where SQL Server counts nested BEGINs. A COMMIT or ROLLBACK with no
        /// transaction open does nothing here but raises an error in SQL Server.
        /// </summary>
        public void Transaction(string kind)
        {
            if (kind == "BEGIN" && !InTransaction) { Run("BEGIN"); InTransaction = true; }
            else if (kind != "BEGIN" && InTransaction) { InTransaction = false; Run(kind == "COMMIT" ? "COMMIT" : "ROLLBACK"); }
        }

        Result RunOne(Statement st, Dictionary<string, Param> parameters)
        {
            var result = new Result { Kind = st.Kind };
            if (st.Kind == "NOOP") return result;
            if (st.Kind == "BEGIN" || st.Kind == "COMMIT" || st.Kind == "ROLLBACK") { Transaction(st.Kind); return result; }
            using var cmd = conn.CreateCommand();
            cmd.CommandText = st.Sql;
            if (parameters != null)
                foreach (var p in parameters)
                    if (st.Sql.IndexOf(p.Key, StringComparison.OrdinalIgnoreCase) >= 0)
                        cmd.Parameters.AddWithValue(p.Key, ConvertTo(p.Value.Type, p.Value.Value, null) ?? DBNull.Value);
            if (st.Kind == "CREATE" || st.Kind == "ALTER" || st.Kind == "DROP") textColumns = null;
            if (st.Kind != "SELECT")
            {
                int n = cmd.ExecuteNonQuery();
                if (st.Kind == "INSERT" || st.Kind == "UPDATE" || st.Kind == "DELETE") result.RowsAffected = n;
                return result;
            }
            using var r = cmd.ExecuteReader();
            result.Rows = new List<object[]>();
            var declared = new string[r.FieldCount];
            bool first = true;
            while (r.Read())
            {
                if (first) for (int i = 0; i < r.FieldCount; i++) declared[i] = DeclaredType(r, i);
                first = false;
                var row = new object[r.FieldCount];
                for (int i = 0; i < row.Length; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                result.Rows.Add(row);
            }
            if (first) for (int i = 0; i < r.FieldCount; i++) declared[i] = SafeTypeName(r, i);
            result.Columns = new List<Column>();
            for (int i = 0; i < r.FieldCount; i++)
            {
                string type = st.TypeHints.TryGetValue(i, out var hint) ? hint : Declared(declared[i]) ?? Infer(result.Rows, i);
                result.Columns.Add(new Column { Name = r.GetName(i), Type = type });
            }
            result.RowsAffected = result.Rows.Count;
            return result;
        }

        static string SafeTypeName(SqliteDataReader r, int i)
        {
            try { return DeclaredType(r, i); } catch { return "BLOB"; }
        }

        // GetDataTypeName cuts the declared type at '(' (losing a decimal's scale), so the
        // declared type is read from the statement itself where it can be reached.
        static readonly System.Reflection.FieldInfo RecordField = typeof(SqliteDataReader).GetField("_record", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);

        static string DeclaredType(SqliteDataReader r, int i)
        {
            var record = RecordField?.GetValue(r);
            if (record?.GetType().GetProperty("Handle")?.GetValue(record) is SQLitePCL.sqlite3_stmt stmt)
            {
                string decl = SQLitePCL.raw.sqlite3_column_decltype(stmt, i).utf8_to_string();
                if (decl != null) return decl;
            }
            return r.GetDataTypeName(i);
        }

        // Microsoft.Data.Sqlite gives the declared type, or an upper-case storage class for an
        // expression; the schema's declared types are lower case.
        static string Declared(string t)
        {
            if (t == null || t == "INTEGER" || t == "REAL" || t == "TEXT" || t == "BLOB" || t.Length == 0) return null;
            t = t.ToLowerInvariant();
            return t == "integer" ? "int" : t;
        }

        static string Infer(List<object[]> rows, int i)
        {
            var values = rows.Select(r => r[i]).Where(v => v != null).ToList();
            // With no non-null value to go by, a computed column is reported as int, whereas SQL
            // Server reports the expression's own type.
            if (values.Count == 0) return "int";
            if (values.All(v => v is long)) return values.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? "int" : "bigint";
            if (values.All(v => v is long || v is double)) return "float";
            if (values.All(v => v is byte[])) return "varbinary(max)";
            if (values.All(v => v is string s && DateText.IsMatch(s))) return "datetime";
            return "nvarchar(max)";
        }

        static SqlError Map(SqliteException e)
        {
            string m = e.Message;
            int at = m.IndexOf("'", StringComparison.Ordinal);
            string inner = at >= 0 ? m.Substring(at + 1).TrimEnd('.', '\'') : m;
            var table = Regex.Match(inner, @"no such table: (\S+)");
            if (table.Success) return new SqlError { Number = 208, Message = $"Invalid object name '{table.Groups[1].Value}'." };
            var column = Regex.Match(inner, @"(?:no such column:|has no column named) (\S+)");
            if (column.Success) return new SqlError { Number = 207, Message = $"Invalid column name '{column.Groups[1].Value.Split('.').Last()}'." };
            if (inner.Contains("UNIQUE constraint failed")) return new SqlError { Number = 2627, Message = "Violation of UNIQUE KEY constraint. Cannot insert duplicate key. " + inner };
            var notNull = Regex.Match(inner, @"NOT NULL constraint failed: (\S+)");
            if (notNull.Success) return new SqlError { Number = 515, Message = $"Cannot insert the value NULL into column '{notNull.Groups[1].Value.Split('.').Last()}'; column does not allow nulls. INSERT fails." };
            if (inner.Contains("syntax error")) return new SqlError { Number = 102, Message = "Incorrect syntax: " + inner };
            return new SqlError { Number = 50000, Message = inner };
        }
    }
}
