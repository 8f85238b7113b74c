/*
 * Runs SQL against one SQLite file and returns a filled DataTable, an affected-row count or a
 * single value. Each call opens a fresh connection from the stored connection string and binds its
 * arguments as positional parameters. The connection and command are disposed before returning, so
 * no connection stays open between calls.
 */
using System;
using System.Data;
using System.Data.SQLite;
using System.IO;

namespace RSSReader
{
    /// <summary>
    /// The reader's SQLite database file. Each call opens its own connection;
    /// values go in as the parameters @p0, @p1, ... in the order given.
    /// </summary>
    public class SQLiteDatabase
    {
        private readonly string _connectionString;

        /// <summary>
        /// FailIfMissing makes opening throw when the file does not exist, instead of creating an
        /// empty database.
        /// </summary>
        public SQLiteDatabase(string fileName)
        {
            // The callers build the path with a backslash, which SQLite takes literally elsewhere than on Windows.
            _connectionString = String.Format("Data Source={0};FailIfMissing=True",
                fileName.Replace('\\', Path.DirectorySeparatorChar));
        }

        public DataTable GetDataTable(string sql, params object[] values)
        {
            DataTable table = new DataTable();
            using (SQLiteConnection connection = Open())
            using (SQLiteCommand command = CreateCommand(connection, sql, values))
            using (SQLiteDataAdapter adapter = new SQLiteDataAdapter(command))
            {
                // The table can be returned after the connection closes because a DataTable holds
                // its rows in memory.
                adapter.Fill(table);
            }
            return table;
        }

        public int ExecuteNonQuery(string sql, params object[] values)
        {
            using (SQLiteConnection connection = Open())
            using (SQLiteCommand command = CreateCommand(connection, sql, values))
            {
                return command.ExecuteNonQuery();
            }
        }

        public object ExecuteScalar(string sql, params object[] values)
        {
            using (SQLiteConnection connection = Open())
            using (SQLiteCommand command = CreateCommand(connection, sql, values))
            {
                return command.ExecuteScalar();
            }
        }

        private SQLiteConnection Open()
        {
            SQLiteConnection connection = new SQLiteConnection(_connectionString);
            connection.Open();
            return connection;
        }

        private static SQLiteCommand CreateCommand(SQLiteConnection connection, string sql, object[] values)
        {
            SQLiteCommand command = new SQLiteCommand(sql, connection);
            // Names come from position. With the values ("a", 5), the SQL must use @p0 for "a" and
            // @p1 for 5. An empty array binds nothing.
            for (int i = 0; i < values.Length; i++)
            {
                command.Parameters.AddWithValue("@p" + i, values[i]);
            }
            return command;
        }
    }
}
