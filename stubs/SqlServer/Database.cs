// The SQL side of the SQL Server stand-in: one in-memory SQLite database. The T-SQL that the
// program's callers send is translated to SQLite (getdate(), DATEDIFF, (max) sizes, case-insensitive
// text and uniqueidentifier columns); CREATE PROCEDURE keeps the procedure's parameter names and
// body, and EXEC or an RPC call runs that body with the call's parameters.
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

enum Kind { Int, BigInt, Bit, Float, DateTime, Guid, Text, Binary }

/// <summary>One statement's outcome: the columns and rows of a result set (none for an insert,
/// update or delete) and the row count.</summary>
record Result(string[] Names, Kind[] Kinds, List<object[]> Rows, int Count);

/// <summary>An error as SQL Server numbers it, sent to the client as an ERROR token.</summary>
class SqlError(int number, string message) : Exception(message)
{
    public int Number => number;
}

class Database
{
    const RegexOptions Options = RegexOptions.IgnoreCase | RegexOptions.Singleline;
    static readonly CultureInfo Invariant = CultureInfo.InvariantCulture;
    readonly SqliteConnection db = new("Data Source=:memory:");
    readonly Dictionary<string, (string[] Params, string Body)> procedures = new(StringComparer.OrdinalIgnoreCase);

    public Database()
    {
        db.Open();
        db.CreateFunction("DATEDIFF", (string part, string start, string end) => start == null || end == null ? null
            : (long?)(Units(DateTime.Parse(end, Invariant), part) - Units(DateTime.Parse(start, Invariant), part)));
    }

    /// <summary>Runs a script of batches separated by GO lines (the schema), without its comment lines.</summary>
    public void LoadScript(string script)
    {
        script = Regex.Replace(script, @"^\s*--.*$", "", RegexOptions.Multiline);
        foreach (string batch in Regex.Split(script, @"^\s*GO\s*$", RegexOptions.IgnoreCase | RegexOptions.Multiline))
            if (batch.Trim().Length > 0) Execute(batch, Args());
    }

    public static Dictionary<string, object> Args(IEnumerable<(string Name, object Value)> values = null) =>
        (values ?? []).ToDictionary(v => v.Name, v => v.Value, StringComparer.OrdinalIgnoreCase);

    public List<Result> Execute(string sql, Dictionary<string, object> args)
    {
        lock (db)
        {
            var create = Regex.Match(sql, @"^\s*CREATE\s+PROC(?:EDURE)?\s+([\w\[\].]+)(.*?)\bAS\b(.*)$", Options);
            if (create.Success)
            {
                procedures[Name(create.Groups[1].Value)] = (Regex.Matches(create.Groups[2].Value, @"@\w+").Select(m => m.Value).ToArray(),
                    Regex.Replace(create.Groups[3].Value, @"^\s*BEGIN\b|\bEND\s*;?\s*$", "", Options));
                return [];
            }
            var exec = Regex.Match(sql, @"^\s*EXEC(?:UTE)?\s+([\w\[\].]+)(.*?);?\s*$", Options);
            if (exec.Success)
            {
                // Arguments are "@name = value" or positional values: each value is evaluated by SQLite.
                var call = Args();
                var proc = Procedure(exec.Groups[1].Value);
                var values = Regex.Split(exec.Groups[2].Value, ",(?=(?:[^']*'[^']*')*[^']*$)").Where(a => a.Trim().Length > 0).ToArray();
                for (int i = 0; i < values.Length; i++)
                {
                    var named = Regex.Match(values[i], @"^\s*(@\w+)\s*=(.*)$", Options);
                    var value = Run("SELECT " + (named.Success ? named.Groups[2].Value : values[i]), args)[0].Rows[0][0];
                    call[named.Success ? named.Groups[1].Value : proc.Params[i]] = value;
                }
                return Call(exec.Groups[1].Value, call);
            }
            return Run(sql, args);
        }
    }

    /// <summary>Runs a stored procedure's body; parameters the call leaves out are NULL.</summary>
    public List<Result> Call(string name, Dictionary<string, object> args)
    {
        var proc = Procedure(name);
        return Execute(proc.Body, Args(proc.Params.Select(p => (p, args.GetValueOrDefault(p, DBNull.Value)))));
    }

    (string[] Params, string Body) Procedure(string name) =>
        procedures.TryGetValue(Name(name), out var proc) ? proc : throw new SqlError(2812, $"Could not find stored procedure '{name}'.");

    static string Name(string name) => name.Replace("[", "").Replace("]", "").Split('.').Last();

    List<Result> Run(string sql, Dictionary<string, object> args)
    {
        using var command = db.CreateCommand();
        command.CommandText = Translate(sql);
        foreach (var (name, value) in args)
            command.Parameters.AddWithValue(name, value switch
            {
                Guid g => g.ToString().ToUpperInvariant(),
                DateTime t => t.ToString("yyyy-MM-dd HH:mm:ss.fff", Invariant),
                // SQLite's binding of a long string stops at its first NUL: such text goes in as its
                // UTF-8 bytes and is read back as text (Convert).
                string text when text.Contains('\0') => System.Text.Encoding.UTF8.GetBytes(text),
                _ => value,
            });
        var results = new List<Result>();
        try
        {
            using var reader = command.ExecuteReader();
            do
            {
                if (reader.FieldCount == 0) continue;
                int n = reader.FieldCount;
                var types = Enumerable.Range(0, n).Select(reader.GetDataTypeName).ToArray();
                var rows = new List<object[]>();
                while (reader.Read())
                {
                    var row = new object[n];
                    reader.GetValues(row);
                    rows.Add(row);
                }
                var kinds = Enumerable.Range(0, n).Select(i => KindOf(types[i], rows.Select(r => r[i]).Where(v => v is not DBNull).ToList())).ToArray();
                foreach (var row in rows)
                    for (int i = 0; i < n; i++) row[i] = Convert(row[i], kinds[i]);
                results.Add(new(Enumerable.Range(0, n).Select(reader.GetName).ToArray(), kinds, rows, rows.Count));
            } while (reader.NextResult());
            if (reader.RecordsAffected >= 0) results.Add(new([], [], [], reader.RecordsAffected));
        }
        catch (SqliteException e)
        {
            var missing = Regex.Match(e.Message, @"no such table: (\S+?)'?\.?$");
            throw missing.Success ? new SqlError(208, $"Invalid object name '{missing.Groups[1].Value}'.") : new SqlError(50000, e.Message);
        }
        return results;
    }

    static string Translate(string sql)
    {
        sql = Regex.Replace(sql, @"\bgetdate\s*\(\s*\)", "(strftime('%Y-%m-%d %H:%M:%f', 'now', 'localtime'))", Options);
        sql = Regex.Replace(sql, @"\bDATEDIFF\s*\(\s*(\w+)\s*,", "DATEDIFF('$1',", Options);
        sql = Regex.Replace(sql, @"\(\s*max\s*\)", "", Options);
        // SQL Server compares text and uniqueidentifier values without regard to case.
        if (Regex.IsMatch(sql, @"^\s*CREATE\s+TABLE\b", Options))
            sql = Regex.Replace(sql, @"\b(uniqueidentifier|n?varchar|n?char|n?text)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", Options);
        return sql;
    }

    static long Units(DateTime time, string part) => time.Ticks / part.ToLowerInvariant() switch
    {
        "second" or "ss" or "s" => TimeSpan.TicksPerSecond,
        "minute" or "mi" or "n" => TimeSpan.TicksPerMinute,
        "hour" or "hh" => TimeSpan.TicksPerHour,
        "day" or "dd" or "d" => TimeSpan.TicksPerDay,
        _ => throw new SqlError(155, $"'{part}' is not a recognized datediff option."),
    };

    /// <summary>The SQL Server type of a column: from its declared type, or from its values where
    /// SQLite knows none (expressions such as count(*)).</summary>
    static Kind KindOf(string type, List<object> values)
    {
        if (type is "INTEGER" or "REAL" or "TEXT" or "BLOB")
            return values.FirstOrDefault() switch
            {
                long => values.All(v => (long)v is >= int.MinValue and <= int.MaxValue) ? Kind.Int : Kind.BigInt,
                double => Kind.Float,
                byte[] => Kind.Binary,
                null when type == "INTEGER" => Kind.Int,
                _ => Kind.Text,
            };
        type = type.ToLowerInvariant();
        return type switch
        {
            "uniqueidentifier" => Kind.Guid,
            "bit" => Kind.Bit,
            "bigint" => Kind.BigInt,
            _ when type.Contains("date") => Kind.DateTime,
            _ when type.Contains("int") => Kind.Int,
            "float" or "real" or "decimal" or "numeric" or "money" => Kind.Float,
            _ when type.Contains("binary") || type == "image" => Kind.Binary,
            _ => Kind.Text,
        };
    }

    static object Convert(object value, Kind kind) => value is DBNull ? value : kind switch
    {
        Kind.Int => System.Convert.ToInt32(value, Invariant),
        Kind.BigInt => System.Convert.ToInt64(value, Invariant),
        Kind.Bit => System.Convert.ToInt64(value, Invariant) != 0,
        Kind.Float => System.Convert.ToDouble(value, Invariant),
        Kind.DateTime => DateTime.Parse((string)value, Invariant),
        Kind.Guid => Guid.Parse((string)value),
        Kind.Binary => value as byte[] ?? System.Text.Encoding.Unicode.GetBytes(System.Convert.ToString(value, Invariant)),
        _ => value as string ?? (value is byte[] bytes ? System.Text.Encoding.UTF8.GetString(bytes) : System.Convert.ToString(value, Invariant)),
    };
}
