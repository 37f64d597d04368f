// Stand-in for System.Data.OleDb.OleDbDataReader: the rows are read from SQLite at once, so a reader left open holds no lock.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

public sealed class OleDbDataReader : DbDataReader
{
    readonly string[] names = new string[0];
    readonly Type[] types = new Type[0];
    readonly List<object[]> rows = new List<object[]>();
    readonly DataTable schema;
    readonly int recordsAffected = -1;
    readonly CommandBehavior behavior;
    readonly OleDbConnection connection;
    int current = -1;
    bool closed;

    internal OleDbDataReader(SqliteDataReader reader, CommandBehavior behavior, OleDbConnection connection)
    {
        this.behavior = behavior;
        this.connection = connection;
        if (reader == null) return;
        recordsAffected = reader.RecordsAffected;
        names = new string[reader.FieldCount];
        types = new Type[reader.FieldCount];
        for (int i = 0; i < names.Length; i++)
        {
            names[i] = reader.GetName(i);
            types[i] = reader.GetFieldType(i);
        }
        // The schema table is null unless the command ran with SchemaOnly or KeyInfo, while
        // OleDbDataReader builds one in any case.
        if ((behavior & (CommandBehavior.SchemaOnly | CommandBehavior.KeyInfo)) != 0) schema = reader.GetSchemaTable();
        if ((behavior & CommandBehavior.SchemaOnly) != 0) return;
        while (reader.Read())
        {
            var row = new object[names.Length];
            for (int i = 0; i < row.Length; i++)
            {
                try { row[i] = reader.GetValue(i); }
                catch (FormatException) { row[i] = reader.GetString(i); }
                // A column whose values are not all of the type SQLite first reports for it gives
                // object from GetFieldType, where the real reader gives the provider's column
                // type.
                if (row[i] != DBNull.Value && row[i].GetType() != types[i]) types[i] = typeof(object);
            }
            rows.Add(row);
        }
    }

    object[] Row
    {
        get
        {
            if (current < 0 || current >= rows.Count) throw new InvalidOperationException("No data exists for the row/column.");
            return rows[current];
        }
    }

    public override bool Read() { return ++current < rows.Count; }
    /// <summary>
    /// Only the first result set is read, so this always gives false, while the real reader moves
    /// on to the next statement's results.
    /// </summary>
    public override bool NextResult() { current = rows.Count; return false; }
    public override bool HasRows { get { return rows.Count > 0; } }
    public override bool IsClosed { get { return closed; } }
    public override int RecordsAffected { get { return recordsAffected; } }
    public override int Depth { get { return 0; } }
    public override int FieldCount { get { return names.Length; } }
    public override object this[int ordinal] { get { return GetValue(ordinal); } }
    public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }

    public override void Close()
    {
        if (closed) return;
        closed = true;
        if ((behavior & CommandBehavior.CloseConnection) != 0 && connection != null) connection.Close();
    }

    public override DataTable GetSchemaTable() { return schema; }
    public override string GetName(int ordinal) { return names[ordinal]; }
    public override Type GetFieldType(int ordinal) { return types[ordinal]; }
    public override string GetDataTypeName(int ordinal) { return types[ordinal].Name; }

    public override int GetOrdinal(string name)
    {
        int i = Array.FindIndex(names, n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase));
        if (i < 0) throw new IndexOutOfRangeException(name);
        return i;
    }

    public override object GetValue(int ordinal) { return Row[ordinal]; }

    public override int GetValues(object[] values)
    {
        int n = Math.Min(values.Length, names.Length);
        Array.Copy(Row, values, n);
        return n;
    }

    public override bool IsDBNull(int ordinal) { return Row[ordinal] == DBNull.Value; }
    /// <summary>
    /// These getters go through Convert, so GetInt32 on a long value gives an int, where the real
    /// reader throws InvalidCastException when the asked type differs from the column's.
    /// </summary>
    public override bool GetBoolean(int ordinal) { return Convert.ToBoolean(Row[ordinal]); }
    public override byte GetByte(int ordinal) { return Convert.ToByte(Row[ordinal]); }
    public override char GetChar(int ordinal) { return Convert.ToChar(Row[ordinal]); }
    public override DateTime GetDateTime(int ordinal) { return Convert.ToDateTime(Row[ordinal]); }
    public override decimal GetDecimal(int ordinal) { return Convert.ToDecimal(Row[ordinal]); }
    public override double GetDouble(int ordinal) { return Convert.ToDouble(Row[ordinal]); }
    public override float GetFloat(int ordinal) { return Convert.ToSingle(Row[ordinal]); }
    public override Guid GetGuid(int ordinal) { return (Guid)Row[ordinal]; }
    public override short GetInt16(int ordinal) { return Convert.ToInt16(Row[ordinal]); }
    public override int GetInt32(int ordinal) { return Convert.ToInt32(Row[ordinal]); }
    public override long GetInt64(int ordinal) { return Convert.ToInt64(Row[ordinal]); }
    public override string GetString(int ordinal) { return Convert.ToString(Row[ordinal]); }

    public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length)
    {
        var data = (byte[])Row[ordinal];
        if (buffer == null) return data.Length;
        int n = (int)Math.Max(0, Math.Min(length, data.Length - dataOffset));
        Array.Copy(data, dataOffset, buffer, bufferOffset, n);
        return n;
    }

    public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length)
    {
        string data = GetString(ordinal);
        if (buffer == null) return data.Length;
        int n = (int)Math.Max(0, Math.Min(length, data.Length - dataOffset));
        data.CopyTo((int)dataOffset, buffer, bufferOffset, n);
        return n;
    }

    public override IEnumerator GetEnumerator() { return new DbEnumerator(this); }
}
