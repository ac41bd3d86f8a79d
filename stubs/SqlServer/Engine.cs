// Stand-in for Microsoft SQL Server: the databases (one SQLite file each) and a session that runs
// translated T-SQL statements on them and reports results with SQL Server column types.
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

class SqlError : Exception
{
    public int Number;
    public byte Class;
    public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
}

class Column
{
    public string Name;
    public string Type;   // SQL Server type name: int, nvarchar, decimal, ...
    public int Length, Precision, Scale;
}

class Result
{
    public List<Column> Columns;      // null: no result set
    public List<object[]> Rows = new();
    public int Affected = -1;
    public byte Cmd;                  // DONE CurCmd: 0xC1 select, 0xC3 insert, 0xC4 delete, 0xC5 update
}

class Catalog
{
    public readonly string Data, Seeds;
    readonly object gate = new();

    public Catalog(string data, string seeds) { Data = data; Seeds = seeds; Directory.CreateDirectory(data); }

    public static readonly string[] System = { "master", "tempdb", "model", "msdb" };

    static string Find(string dir, string name, string ext) =>
        Directory.Exists(dir) ? Directory.GetFiles(dir, "*" + ext).FirstOrDefault(f =>
            Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase)) : null;

    public List<string> Names()
    {
        var all = Directory.GetFiles(Data, "*.db").Concat(Directory.Exists(Seeds) ? Directory.GetFiles(Seeds, "*.sql") : Array.Empty<string>())
            .Select(Path.GetFileNameWithoutExtension);
        return System.Concat(all).Distinct(StringComparer.OrdinalIgnoreCase).ToList();
    }

    /// The canonical name of a database, or null when it doesn't exist.
    public string Resolve(string name)
    {
        if (string.IsNullOrEmpty(name)) return "master";
        return Names().FirstOrDefault(n => n.Equals(name, StringComparison.OrdinalIgnoreCase));
    }

    /// The SQLite file of a user database, created from its seed when missing.
    public string File(string name)
    {
        // System databases have no file, so a session on master, tempdb, model or msdb runs on an
        // empty in-memory SQLite database that is lost when the session closes, unlike SQL Server,
        // where they hold system tables and persist.
        if (System.Contains(name, StringComparer.OrdinalIgnoreCase)) return null;
        lock (gate)
        {
            var f = Find(Data, name, ".db");
            if (f != null) return f;
            var seed = Find(Seeds, name, ".sql");
            if (seed == null) return null;
            var tmp = Path.Combine(Data, name + ".db.tmp");
            global::System.IO.File.Delete(tmp);
            using (var s = new Session(this, tmp))
            {
                s.Run("PRAGMA journal_mode=WAL", null);
                foreach (var batch in SplitGo(global::System.IO.File.ReadAllText(seed)))
                    foreach (var r in s.Execute(batch, null)) { }
            }
            SqliteConnection.ClearAllPools();
            f = Path.Combine(Data, name + ".db");
            global::System.IO.File.Move(tmp, f);
            Console.WriteLine($"created {name} from {seed}");
            return f;
        }
    }

    static IEnumerable<string> SplitGo(string text)
    {
        var cur = new List<string>();
        foreach (var line in text.Replace("\r", "").Split('\n'))
        {
            if (line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase)) { yield return string.Join("\n", cur); cur.Clear(); }
            else cur.Add(line);
        }
        yield return string.Join("\n", cur);
    }
}

class Session : IDisposable
{
    readonly Catalog cat;
    public string Database;
    SqliteConnection conn;
    SqliteTransaction tx;
    readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
    public bool InTransaction => tx != null;
    bool noCount;

    public Session(Catalog cat, string fileOrDb)
    {
        this.cat = cat;
        if (fileOrDb.EndsWith(".tmp")) Open(fileOrDb, "seed");
        else Use(fileOrDb);
    }

    void Open(string file, string db)
    {
        conn?.Dispose();
        attached.Clear();
        conn = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file ?? ":memory:", Pooling = false, DefaultTimeout = 30 }.ToString());
        conn.Open();
        Functions.Register(conn);
        using (var c = conn.CreateCommand()) { c.CommandText = "PRAGMA busy_timeout=30000; PRAGMA case_sensitive_like=0"; c.ExecuteNonQuery(); }
        Database = db;
    }

    /// Switches the current database; throws SqlError 911 when it doesn't exist.
    public void Use(string name)
    {
        var db = cat.Resolve(name);
        if (db == null) throw new SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
        // Changing database rolls back an open transaction here, whereas SQL Server keeps the
        // transaction open across USE.
        if (tx != null) { tx.Rollback(); tx = null; }
        Open(cat.File(db), db);
    }

    public void Begin()
    {
        // A nested BEGIN TRAN does nothing, and one COMMIT or ROLLBACK ends the whole transaction,
        // unlike SQL Server, where @@TRANCOUNT counts nesting and COMMIT only lowers it.
        if (tx == null) tx = conn.BeginTransaction();
    }

    public void Commit() { tx?.Commit(); tx = null; }
    public void Rollback() { tx?.Rollback(); tx = null; }

    string ObjectName(string db, string name)
    {
        var lower = name.ToLowerInvariant();
        if (lower == "sys.databases")
            return "(SELECT column1 AS name, column2 AS database_id FROM (VALUES " +
                   string.Join(",", cat.Names().Select((n, i) => $"('{n.Replace("'", "''")}',{i + 1})")) + "))";
        string schema = "main";
        if (db != null && !db.Equals(Database, StringComparison.OrdinalIgnoreCase))
        {
            var canon = cat.Resolve(db) ?? throw new SqlError(208, $"Invalid object name '{db}.{name}'.");
            var file = cat.File(canon);
            if (file == null) throw new SqlError(208, $"Invalid object name '{db}.{name}'.");
            schema = "\"" + canon + "\"";
            if (attached.Add(canon)) Run($"ATTACH DATABASE '{file.Replace("'", "''")}' AS {schema}", null);
        }
        if (lower == "sys.tables" || lower == "sys.objects")
            return $"(SELECT name, rowid AS object_id, 'U' AS type, 'USER_TABLE' AS type_desc FROM {schema}.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')";
        if (lower.StartsWith("dbo.")) return (schema == "main" ? "" : schema + ".") + "\"" + name.Substring(4).Replace("\"", "\"\"") + "\"";
        if (db == null) return null;
        return schema + ".\"" + name.Replace("\"", "\"\"") + "\"";
    }

    public void Run(string sql, Dictionary<string, object> p)
    {
        using var c = conn.CreateCommand();
        c.CommandText = sql;
        c.Transaction = tx;
        c.ExecuteNonQuery();
    }

    /// Runs a batch; yields one Result per statement. A failing statement throws SqlError.
    public IEnumerable<Result> Execute(string batch, Dictionary<string, object> parameters)
    {
        foreach (var stmt in TSql.Split(TSql.Tokenize(batch)))
        {
            var r = Statement(stmt, parameters);
            if (r != null) yield return r;
        }
    }

    Result Statement(List<Token> s, Dictionary<string, object> parameters)
    {
        var f = s[0];
        // PRINT sends no message and DECLARE creates no variable, unlike SQL Server; a variable
        // resolves only if the client passed it as a parameter.
        if (f.Is("GO") || f.Is("PRINT") || f.Is("DECLARE")) return null;
        if (f.Is("SET"))
        {
            // SET NOCOUNT is the only SET option that takes effect; the others are accepted and
            // ignored.
            if (s.Count > 2 && s[1].Is("NOCOUNT")) noCount = s[2].Is("ON");
            return null;
        }
        if (f.Is("USE")) { Use(s[1].Text); return null; }
        if (f.Is("BEGIN") && s.Count > 1 && (s[1].Is("TRAN") || s[1].Is("TRANSACTION"))) { Begin(); return null; }
        if (f.Is("COMMIT")) { Commit(); return null; }
        if (f.Is("ROLLBACK")) { Rollback(); return null; }
        List<Token> t;
        t = TSql.Rewrite(s, ObjectName, n => parameters != null && parameters.TryGetValue(n, out var v) && v is string);
        var sql = TSql.Join(t);
        var result = new Result
        {
            Cmd = f.Is("SELECT") ? (byte)0xC1 : f.Is("INSERT") ? (byte)0xC3 : f.Is("DELETE") ? (byte)0xC4 : f.Is("UPDATE") ? (byte)0xC5 : (byte)0
        };
        try
        {
            using var c = conn.CreateCommand();
            c.CommandText = sql;
            c.Transaction = tx;
            if (parameters != null)
                foreach (var kv in parameters)
                    if (t.Any(x => x.Kind == Tk.Param && x.Text.Equals(kv.Key, StringComparison.OrdinalIgnoreCase)))
                        c.Parameters.AddWithValue(t.First(x => x.Kind == Tk.Param && x.Text.Equals(kv.Key, StringComparison.OrdinalIgnoreCase)).Text, kv.Value ?? DBNull.Value);
            foreach (var p in t.Where(x => x.Kind == Tk.Param).Select(x => x.Text).Distinct())
                if (!c.Parameters.Contains(p))
                    throw new SqlError(137, $"Must declare the scalar variable \"{p}\".", 15);
            using var rd = c.ExecuteReader();
            if (rd.FieldCount > 0)
            {
                result.Columns = Columns(rd, TSql.CastTypes(t));
                while (rd.Read())
                {
                    var row = new object[rd.FieldCount];
                    rd.GetValues(row);
                    result.Rows.Add(row);
                }
                Infer(result);
                result.Affected = result.Rows.Count;
            }
            else result.Affected = result.Cmd == 0 ? -1 : rd.RecordsAffected;
        }
        catch (SqliteException e) { throw Translate(e); }
        if (noCount && result.Columns == null) result.Affected = -1;
        return result;
    }

    static SqlError Translate(SqliteException e)
    {
        var m = e.Message;
        int i = m.IndexOf(": '", StringComparison.Ordinal);
        var msg = i >= 0 && m.EndsWith("'.") ? m.Substring(i + 3, m.Length - i - 5) : m;
        string Tail(string prefix) => msg.Substring(prefix.Length).Trim();
        if (msg.StartsWith("no such table:")) return new SqlError(208, $"Invalid object name '{Tail("no such table:")}'.");
        if (msg.StartsWith("no such column:")) return new SqlError(207, $"Invalid column name '{Tail("no such column:")}'.");
        if (msg.StartsWith("near ")) return new SqlError(102, "Incorrect syntax " + msg.Replace(": syntax error", "") + ".", 15);
        // Every SQLite UNIQUE failure, unique indexes included, becomes 2627 with a PRIMARY KEY
        // message, while SQL Server reports a unique index violation as 2601.
        if (msg.StartsWith("UNIQUE constraint failed")) return new SqlError(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" + Tail("UNIQUE constraint failed:") + ").", 14);
        if (msg.StartsWith("NOT NULL constraint failed")) return new SqlError(515, "Cannot insert the value NULL into column '" + Tail("NOT NULL constraint failed:") + "'; column does not allow nulls.");
        if (msg.StartsWith("table") && msg.Contains("already exists")) return new SqlError(2714, "There is already an object named " + msg.Substring(6).Replace(" already exists", "") + " in the database.");
        return new SqlError(50000, msg);
    }

    List<Column> Columns(SqliteDataReader rd, string[] casts)
    {
        var cols = new List<Column>();
        var schema = rd.GetSchemaTable();
        for (int i = 0; i < rd.FieldCount; i++)
        {
            string decl = null;
            var row = schema.Rows[i];
            var table = row["BaseTableName"] as string;
            var column = row["BaseColumnName"] as string;
            var catalogName = row["BaseCatalogName"] as string;
            if (!string.IsNullOrEmpty(table) && !string.IsNullOrEmpty(column)) decl = DeclaredType(catalogName, table, column);
            if (decl == null && casts != null && casts.Length == rd.FieldCount) decl = casts[i];
            var col = Parse(decl);
            col.Name = rd.GetName(i);
            if (col.Name.Contains('(')) col.Name = "";
            cols.Add(col);
        }
        return cols;
    }

    readonly Dictionary<string, string> declCache = new(StringComparer.OrdinalIgnoreCase);

    string DeclaredType(string schema, string table, string column)
    {
        schema = string.IsNullOrEmpty(schema) ? "main" : schema;
        var key = schema + "." + table + "." + column;
        if (declCache.TryGetValue(key, out var d)) return d;
        using var c = conn.CreateCommand();
        c.Transaction = tx;
        c.CommandText = $"SELECT type FROM \"{schema}\".pragma_table_info(@t) WHERE name = @c COLLATE NOCASE";
        c.Parameters.AddWithValue("@t", table);
        c.Parameters.AddWithValue("@c", column);
        d = c.ExecuteScalar() as string;
        return declCache[key] = d;
    }

    /// Maps a declared type ("decimal(18,2)", "nvarchar(-1)", "INTEGER") to a SQL Server column type.
    public static Column Parse(string decl)
    {
        var col = new Column();
        if (string.IsNullOrWhiteSpace(decl)) return col;
        decl = decl.Trim().ToLowerInvariant();
        int p = decl.IndexOf('(');
        var name = (p < 0 ? decl : decl.Substring(0, p)).Trim();
        var args = p < 0 ? Array.Empty<int>() : decl.Substring(p + 1).TrimEnd(')', ' ').Split(',')
            .Select(a => int.TryParse(a.Trim(), out var v) ? v : -1).ToArray();
        switch (name)
        {
            case "int": case "integer": col.Type = "int"; break;
            case "bigint": case "smallint": case "tinyint": case "bit": case "float": case "real": case "uniqueidentifier": case "date":
                col.Type = name; break;
            case "double": col.Type = "float"; break;
            case "decimal": case "numeric":
                col.Type = "decimal"; col.Precision = args.Length > 0 && args[0] > 0 ? args[0] : 18; col.Scale = args.Length > 1 && args[1] >= 0 ? args[1] : 0; break;
            // money and smallmoney are reported as decimal(19,4), and the next case reports
            // datetime2, datetimeoffset and smalldatetime as datetime, not as the types SQL Server
            // would give.
            case "money": case "smallmoney": col.Type = "decimal"; col.Precision = 19; col.Scale = 4; break;
            case "datetime": case "smalldatetime": case "datetime2": case "datetimeoffset": col.Type = "datetime"; break;
            case "varbinary": case "binary": case "image": case "blob": case "timestamp": case "rowversion":
                col.Type = "varbinary"; col.Length = name == "image" || name == "blob" || args.Length == 0 && name == "varbinary" ? -1 : args.Length > 0 ? args[0] : 8000; break;
            // text, ntext and xml come back as nvarchar(max), and char, varchar and unknown types
            // fall to nvarchar in the default case.
            case "text": case "ntext": case "xml": col.Type = "nvarchar"; col.Length = -1; break;
            default:
                col.Type = "nvarchar"; col.Length = args.Length > 0 ? args[0] : 4000; break;
        }
        return col;
    }

    /// Columns without a declared type get one from their values; long strings switch to max.
    static void Infer(Result r)
    {
        // SQL Server fixes a column's type from the query, but here an untyped column takes its
        // type from the returned rows, so one query can report int, bigint or nvarchar depending
        // on the data.
        for (int i = 0; i < r.Columns.Count; i++)
        {
            var col = r.Columns[i];
            var vals = r.Rows.Select(x => x[i]).Where(v => v != null && v is not DBNull).ToList();
            if (col.Type == null)
            {
                if (vals.Count == 0) { col.Type = "nvarchar"; col.Length = 4000; }
                else if (vals.All(v => v is long)) col.Type = vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? "int" : "bigint";
                else if (vals.All(v => v is long || v is double)) col.Type = "float";
                else if (vals.All(v => v is byte[])) { col.Type = "varbinary"; col.Length = 8000; }
                else if (vals.All(v => v is string s && Functions.IsDateTime(s))) col.Type = "datetime";
                else { col.Type = "nvarchar"; col.Length = 4000; }
            }
            if (col.Type == "nvarchar" && col.Length != -1 && vals.Any(v => v is string s && s.Length > 4000)) col.Length = -1;
            if (col.Type == "varbinary" && col.Length != -1 && vals.Any(v => v is byte[] b && b.Length > 8000)) col.Length = -1;
        }
    }

    public void Dispose()
    {
        tx?.Dispose();
        conn?.Dispose();
    }
}

static class Functions
{
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly string[] Formats = { DateFormat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fffffff" };

    public static bool IsDateTime(string s) => s.Length >= 19 && DateTime.TryParseExact(s, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out _);

    public static DateTime? ToDate(object v)
    {
        if (v is string s)
        {
            if (DateTime.TryParseExact(s.Trim(), Formats, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d)) return d;
            if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            return null;
        }
        if (v is long l) return new DateTime(1900, 1, 1).AddDays(l);
        if (v is double x) return new DateTime(1900, 1, 1).AddDays(x);
        return null;
    }

    static string Text(DateTime d) => d.ToString(DateFormat, CultureInfo.InvariantCulture);

    public static void Register(SqliteConnection c)
    {
        // GETDATE returns local time as text to milliseconds, and GETUTCDATE and SYSDATETIME are
        // renamed to it, so they give neither UTC nor seven fractional digits.
        c.CreateFunction("GETDATE", () => Text(DateTime.Now), false);
        c.CreateFunction("NEWID", () => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        c.CreateFunction("PARSENAME", (string s, long part) =>
        {
            if (s == null) return null;
            var parts = s.Split('.');
            if (parts.Length > 4 || part < 1 || part > parts.Length) return null;
            var p = parts[parts.Length - part];
            return p.Length == 0 ? null : p;
        });
        c.CreateFunction("YEAR", (object v) => ToDate(v)?.Year);
        c.CreateFunction("MONTH", (object v) => ToDate(v)?.Month);
        c.CreateFunction("DAY", (object v) => ToDate(v)?.Day);
        c.CreateFunction("TSQL_CONVERT", (object[] a) => Convert((string)a[0], a[1], a.Length > 2 && a[2] is long st ? st : 0));
    }

    static object Convert(string type, object v, long style)
    {
        if (v == null || v is DBNull) return null;
        var t = Session.Parse(type).Type;
        switch (t)
        {
            case "datetime":
            case "date":
                DateTime? d = null;
                if (v is string s)
                {
                    s = s.Trim();
                    // Only styles 103, 104 and 112 select a format; other styles fall back to the
                    // general formats.
                    var fmt = style switch
                    {
                        103 => new[] { "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss" },
                        104 => new[] { "dd.MM.yyyy", "dd.MM.yyyy HH:mm:ss", "d.M.yyyy", "dd.MM.yyyy HH:mm" },
                        112 => new[] { "yyyyMMdd" },
                        _ => null
                    };
                    if (fmt != null && DateTime.TryParseExact(s, fmt, CultureInfo.InvariantCulture, DateTimeStyles.None, out var x)) d = x;
                    else d = ToDate(s);
                    if (d == null) throw new InvalidOperationException("Conversion failed when converting date and/or time from character string.");
                }
                else d = ToDate(v);
                if (t == "date") d = d?.Date;
                return d == null ? null : Text(d.Value);
            // bit is converted like int, so CONVERT(bit, 5) gives 5 here, where SQL Server gives
            // 1.
            case "int": case "bigint": case "smallint": case "tinyint": case "bit":
                if (v is string si) return long.Parse(si.Trim(), CultureInfo.InvariantCulture);
                return System.Convert.ToInt64(v is double dd ? Math.Truncate(dd) : v);
            // decimal is converted through double, so it can lose digits that SQL Server's exact
            // decimal keeps.
            case "float": case "real": case "decimal":
                return System.Convert.ToDouble(v, CultureInfo.InvariantCulture);
            default:
                if (v is string str)
                {
                    if (style == 104 && ToDate(str) is DateTime dt && IsDateTime(str)) return dt.ToString("dd.MM.yyyy", CultureInfo.InvariantCulture);
                    return str;
                }
                if (v is double db) return db.ToString(CultureInfo.InvariantCulture);
                return System.Convert.ToString(v, CultureInfo.InvariantCulture);
        }
    }
}
