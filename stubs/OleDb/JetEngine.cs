// Stand-in for the COM class JRO.JetEngine (Jet Replication Objects): compacts a database (an SQLite file) into a new file.
using System;
using System.IO;
using System.Runtime.InteropServices;
using Mono.Data.Sqlite;

namespace JRO
{
    [ProgId("JRO.JetEngine")]
    public class JetEngine
    {
        // Both arguments are connection strings (or file names); the destination must not exist yet.
        public void CompactDatabase(string SourceConnection, string Destconnection)
        {
            string source = OleDbConnection.DataSourceOf(SourceConnection);
            string target = Path.GetFullPath(OleDbConnection.DataSourceOf(Destconnection));
            if (!File.Exists(source)) throw new FileNotFoundException("Could not find file '" + source + "'.");
            if (File.Exists(target)) throw new IOException("Database already exists.");
            using (var con = new SqliteConnection("Data Source=" + source + ";Version=3;"))
            {
                con.Open();
                using (var cmd = new SqliteCommand("VACUUM INTO @target", con))
                {
                    cmd.Parameters.Add(new SqliteParameter("@target", target));
                    cmd.ExecuteNonQuery();
                }
            }
        }
    }
}
