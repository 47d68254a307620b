// Stand-in for System.Data.OleDb (Jet licence store), which Mono does not implement. It holds only
// the members that C_JaltaTor calls and hands every call on to System.Data.Odbc: the connection
// string's "Data Source=" value is an ODBC connection string, and the Jet-only SQL forms that
// PostgreSQL lacks are rewritten on the way.
using System.Data.Odbc;
using System.Text.RegularExpressions;

namespace System.Data
{
    public enum ConnectionState { Closed = 0, Open = 1, Connecting = 2, Executing = 4, Fetching = 8, Broken = 16 }
}

namespace System.Data.OleDb
{
    public class OleDbConnection : IDisposable
    {
        private OdbcConnection odbc = new OdbcConnection();
        private string connectionString;

        public string ConnectionString
        {
            get { return connectionString; }
            set
            {
                connectionString = value;
                const string key = "Data Source=";
                int at = value.IndexOf(key, StringComparison.OrdinalIgnoreCase);
                // Everything after "Data Source=" becomes the ODBC connection string, later keys
                // included, whereas the real OleDbConnection parses the whole string as OLE DB
                // keywords.
                odbc.ConnectionString = at < 0 ? value : value.Substring(at + key.Length);
            }
        }

        public ConnectionState State { get { return (ConnectionState)(int)odbc.State; } }

        public void Open() { odbc.Open(); }
        public void Close() { odbc.Close(); }
        public void Dispose() { odbc.Dispose(); }

        public OleDbCommand CreateCommand() { return new OleDbCommand(odbc.CreateCommand()); }
    }

    public class OleDbCommand
    {
        private readonly OdbcCommand odbc;
        internal OleDbCommand(OdbcCommand command) { odbc = command; Parameters = new OleDbParameterCollection(command.Parameters); }

        public OleDbParameterCollection Parameters { get; private set; }

        public string CommandText
        {
            get { return odbc.CommandText; }
            // The SQL is stored already rewritten, so the getter returns the PostgreSQL form,
            // while the real OleDbCommand keeps the text as set.
            set { odbc.CommandText = ToPostgreSql(value); }
        }

        public int ExecuteNonQuery() { return odbc.ExecuteNonQuery(); }
        public OleDbDataReader ExecuteReader() { return new OleDbDataReader(odbc.ExecuteReader()); }

        // Jet's DELETE *, SELECT TOP n and DATE() in PostgreSQL's words.
        internal static string ToPostgreSql(string sql)
        {
            sql = Regex.Replace(sql, @"\bDELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"\bDATE\(\)", "CURRENT_DATE", RegexOptions.IgnoreCase);
            Match top = Regex.Match(sql, @"^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (top.Success) sql = "SELECT " + top.Groups[2].Value + " LIMIT " + top.Groups[1].Value;
            return sql;
        }
    }

    public class OleDbParameterCollection
    {
        private readonly OdbcParameterCollection odbc;
        internal OleDbParameterCollection(OdbcParameterCollection parameters) { odbc = parameters; }

        public void AddWithValue(string parameterName, object value) { odbc.AddWithValue(parameterName, value); }
    }

    public class OleDbDataReader
    {
        private readonly OdbcDataReader odbc;
        internal OleDbDataReader(OdbcDataReader reader) { odbc = reader; }

        public object this[string name] { get { return odbc[name]; } }
        public bool Read() { return odbc.Read(); }
        public void Close() { odbc.Close(); }
    }
}
