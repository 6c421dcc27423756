// Stand-in for System.Data.OleDb and the Jet provider, which Mono lacks: the members the forms
// call, handed on to SQLite through Mono.Data.Sqlite. The Data Source is a SQLite file.
namespace System.Data.OleDb
{
    using System.Collections.Generic;
    using System.IO;
    using System.Text.RegularExpressions;
    using Mono.Data.Sqlite;

    public enum OleDbType
    {
        Char = 129,
    }

    public class OleDbConnection
    {
        private readonly string file;

        public OleDbConnection(string connectionString)
        {
            this.file = Regex.Match(connectionString, @"Data Source='?([^';]*)").Groups[1].Value;
        }

        internal SqliteConnection Sqlite { get; private set; }

        /// <summary>
        /// As Jet does, fails when the database file isn't there, and creates none.
        /// </summary>
        public void Open()
        {
            if (!File.Exists(this.file))
            {
                throw new FileNotFoundException("Could not find file '" + this.file + "'.", this.file);
            }
            this.Sqlite = new SqliteConnection("Data Source=" + this.file);
            this.Sqlite.Open();
        }

        public void Close() => this.Sqlite?.Close();
    }

    public class OleDbCommand
    {
        private readonly string text;
        private readonly OleDbConnection connection;

        public OleDbCommand(string cmdText, OleDbConnection connection)
        {
            this.text = cmdText;
            this.connection = connection;
        }

        public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        public OleDbDataReader ExecuteReader() => new OleDbDataReader(this.ToSqlite().ExecuteReader());

        public int ExecuteNonQuery() => this.ToSqlite().ExecuteNonQuery();

        /// <summary>
        /// Binds by position, as Jet does: each @name placeholder takes the next parameter in the
        /// order added, whatever its name.
        /// </summary>
        private SqliteCommand ToSqlite()
        {
            int next = 0;
            SqliteCommand command = new SqliteCommand(Regex.Replace(this.text, @"@\w+", m => "@p" + next++), this.connection.Sqlite);
            for (int i = 0; i < this.Parameters.Items.Count; i++)
            {
                command.Parameters.AddWithValue("@p" + i, this.Parameters.Items[i].Value);
            }
            return command;
        }
    }

    public class OleDbParameterCollection
    {
        internal List<OleDbParameter> Items { get; } = new List<OleDbParameter>();

        public OleDbParameter Add(string name, OleDbType type) => this.AddWithValue(name, null);

        public OleDbParameter AddWithValue(string name, object value)
        {
            OleDbParameter parameter = new OleDbParameter { Value = value };
            this.Items.Add(parameter);
            return parameter;
        }
    }

    public class OleDbParameter
    {
        public object Value { get; set; }
    }

    public class OleDbDataReader
    {
        private readonly SqliteDataReader reader;

        internal OleDbDataReader(SqliteDataReader reader)
        {
            this.reader = reader;
        }

        public object this[int ordinal] => this.reader[ordinal];

        public object this[string name] => this.reader[name];

        public bool Read() => this.reader.Read();

        public void Close() => this.reader.Close();
    }
}
