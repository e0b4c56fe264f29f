// Stand-in for the Jet OLE DB provider (Microsoft Access), which Mono can't run: the System.Data.OleDb
// classes that the project calls, with only the members that it calls. The SQL goes to SQLite through
// Mono.Data.Sqlite after the Access forms that the project writes are turned into SQLite's; the
// database file is SQLite. A Windows path in Data Source maps to this machine: C:\a\b.mdb is /a/b.mdb.
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data
{
    public enum CommandBehavior { CloseConnection = 32 }
}

namespace System.Data.OleDb
{
    public class OleDbConnection
    {
        internal SqliteConnection Sqlite;

        public OleDbConnection(string connectionString)
        {
            Match dataSource = Regex.Match(connectionString, "Data Source=\"?([^\";]*)", RegexOptions.IgnoreCase);
            string path = Regex.Replace(dataSource.Groups[1].Value, "^[A-Za-z]:", "").Replace('\\', '/');
            Sqlite = new SqliteConnection("Data Source=" + path + ";FailIfMissing=True");
        }

        public void Open() { Sqlite.Open(); }
        public void Close() { Sqlite.Close(); }
    }

    public class OleDbParameterCollection
    {
        internal readonly List<object> Values = new List<object>();

        // OLE DB parameters are positional (? in the SQL); the name is not used.
        public void AddWithValue(string parameterName, object value) { Values.Add(value); }
    }

    public class OleDbCommand
    {
        private readonly string commandText;
        private readonly OleDbConnection connection;

        public OleDbCommand(string cmdText, OleDbConnection connection)
        {
            commandText = cmdText;
            this.connection = connection;
        }

        public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        public int ExecuteNonQuery()
        {
            using (SqliteCommand command = ToSqlite()) return command.ExecuteNonQuery();
        }

        public OleDbDataReader ExecuteReader(CommandBehavior behavior)
        {
            return new OleDbDataReader(ToSqlite().ExecuteReader(),
                behavior == CommandBehavior.CloseConnection ? connection : null);
        }

        private SqliteCommand ToSqlite()
        {
            SqliteCommand command = new SqliteCommand(ToSqliteSql(commandText), connection.Sqlite);
            foreach (object value in Parameters.Values) command.Parameters.Add(new SqliteParameter { Value = value });
            return command;
        }

        // Outside the quoted literals: #yyyy/m/d# becomes 'yyyy-mm-dd', and a Table.column on the
        // left of SET (which SQLite refuses) loses its table name.
        private static string ToSqliteSql(string sql)
        {
            string[] parts = sql.Split('\'');
            bool update = Regex.IsMatch(sql, @"^\s*UPDATE\b", RegexOptions.IgnoreCase);
            for (int i = 0; i < parts.Length; i += 2)
            {
                parts[i] = Regex.Replace(parts[i], @"#(\d{4})/(\d{1,2})/(\d{1,2})#",
                    m => string.Format("'{0}-{1:00}-{2:00}'", m.Groups[1].Value, int.Parse(m.Groups[2].Value), int.Parse(m.Groups[3].Value)));
                if (update)
                    parts[i] = Regex.Replace(parts[i], @"(\bSET\s+|,\s*)\w+\.(\w+\s*=)", "$1$2", RegexOptions.IgnoreCase);
            }
            return string.Join("'", parts);
        }
    }

    public class OleDbDataReader
    {
        private readonly SqliteDataReader reader;
        private readonly OleDbConnection closeWith;

        internal OleDbDataReader(SqliteDataReader reader, OleDbConnection closeWith)
        {
            this.reader = reader;
            this.closeWith = closeWith;
        }

        public bool HasRows { get { return reader.HasRows; } }
        public object this[string name] { get { return reader[name]; } }
        public bool Read() { return reader.Read(); }

        public void Close()
        {
            reader.Close();
            if (closeWith != null) closeWith.Close();
        }
    }
}
