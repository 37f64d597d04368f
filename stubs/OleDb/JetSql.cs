// Jet SQL as the code sends it, carried over to SQLite: TOP n, #dates#, & and + joins, "?" marks, @@IDENTITY, Jet DDL,
// and the Jet functions Now, DateValue, UCase and Last.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

static class JetSql
{
    static readonly Regex Top = new Regex(@"^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+", RegexOptions.IgnoreCase);
    static readonly Regex AlterColumn = new Regex(@"^\s*ALTER\s+TABLE\s+\S+\s+ALTER\s+COLUMN\s", RegexOptions.IgnoreCase);
    static readonly Regex Ddl = new Regex(@"^\s*(CREATE\s+TABLE|ALTER\s+TABLE)\s", RegexOptions.IgnoreCase);
    // Jet compares text without regard to case: text columns that the code makes get SQLite's NOCASE collation.
    static readonly Regex TextType = new Regex(@"\b(varchar|char|text|memo)\b(\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase);

    // The statements of a command text (";" divides them), each in SQLite's form; ALTER COLUMN gives none, as
    // SQLite keeps any text length in any column. The n-th "?" mark becomes @p<n>.
    public static List<string> Translate(string sql)
    {
        var statements = new List<string>();
        var text = new StringBuilder();
        int marks = 0;
        int i = 0;
        while (i < sql.Length)
        {
            char c = sql[i];
            if (c == '\'')
            {
                int end = i + 1;
                while (end < sql.Length && !(sql[end] == '\'' && (end + 1 >= sql.Length || sql[end + 1] != '\''))) end += sql[end] == '\'' ? 2 : 1;
                string literal = sql.Substring(i, Math.Min(end + 1, sql.Length) - i);
                // Jet joins text with "+" as well as "&".
                string before = text.ToString().TrimEnd();
                if (before.EndsWith("+")) { text.Length = before.Length - 1; text.Append(" || "); }
                text.Append(literal);
                i = end + 1;
                int next = i;
                while (next < sql.Length && char.IsWhiteSpace(sql[next])) next++;
                if (next < sql.Length && sql[next] == '+') { text.Append(" || "); i = next + 1; }
                continue;
            }
            if (c == '#')
            {
                int end = sql.IndexOf('#', i + 1);
                DateTime date;
                if (end > i && DateTime.TryParse(sql.Substring(i + 1, end - i - 1), CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
                {
                    text.Append('\'').Append(DateText(date)).Append('\'');
                    i = end + 1;
                    continue;
                }
            }
            if (c == ';') { Add(statements, text.ToString()); text.Length = 0; }
            else if (c == '?') text.Append("@p").Append(marks++);
            else if (c == '&') text.Append("||");
            else if (c == '@' && string.Compare(sql, i, "@@IDENTITY", 0, 10, StringComparison.OrdinalIgnoreCase) == 0) { text.Append("last_insert_rowid()"); i += 9; }
            else text.Append(c);
            i++;
        }
        Add(statements, text.ToString());
        return statements;
    }

    static void Add(List<string> statements, string sql)
    {
        if (sql.Trim() == "" || AlterColumn.IsMatch(sql)) return;
        Match top = Top.Match(sql);
        if (top.Success) sql = "SELECT " + top.Groups[1].Value + sql.Substring(top.Length) + " LIMIT " + top.Groups[2].Value;
        if (Ddl.IsMatch(sql)) sql = TextType.Replace(sql, "$0 COLLATE NOCASE");
        statements.Add(sql);
    }

    // Dates are kept as ISO text, which sorts and compares as the dates do.
    static string DateText(DateTime date)
    {
        return date.ToString(date.TimeOfDay == TimeSpan.Zero ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
    }

    public static object ToSqlite(object value)
    {
        if (value == null) return DBNull.Value;
        if (value is DateTime) return DateText((DateTime)value);
        if (value is decimal) return (double)(decimal)value;
        return value;
    }

    public static void RegisterFunctions()
    {
        SqliteFunction.RegisterFunction(typeof(Now));
        SqliteFunction.RegisterFunction(typeof(DateValue));
        SqliteFunction.RegisterFunction(typeof(UCase));
        SqliteFunction.RegisterFunction(typeof(Last));
    }

    [SqliteFunction(Name = "NOW", Arguments = 0, FuncType = FunctionType.Scalar)]
    sealed class Now : SqliteFunction
    {
        public override object Invoke(object[] args) { return DateText(DateTime.Now); }
    }

    [SqliteFunction(Name = "DATEVALUE", Arguments = 1, FuncType = FunctionType.Scalar)]
    sealed class DateValue : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            DateTime date;
            if (args[0] is DateTime) return DateText(((DateTime)args[0]).Date);
            if (args[0] is string && DateTime.TryParse((string)args[0], CultureInfo.InvariantCulture, DateTimeStyles.None, out date)) return DateText(date.Date);
            return DBNull.Value;
        }
    }

    [SqliteFunction(Name = "UCASE", Arguments = 1, FuncType = FunctionType.Scalar)]
    sealed class UCase : SqliteFunction
    {
        public override object Invoke(object[] args) { return args[0] is string ? ((string)args[0]).ToUpperInvariant() : args[0]; }
    }

    // Jet's Last: the value of the group's last row.
    [SqliteFunction(Name = "LAST", Arguments = 1, FuncType = FunctionType.Aggregate)]
    sealed class Last : SqliteFunction
    {
        public override void Step(object[] args, int stepNumber, ref object contextData) { contextData = args[0]; }
        public override object Final(object contextData) { return contextData; }
    }
}
