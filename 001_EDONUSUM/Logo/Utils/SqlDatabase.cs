/*
 * Runs SQL Server commands from one connection string, with arguments bound by position as @p0,
 * @p1 and so on. Outside Transaction, each command opens and disposes its own connection. Inside,
 * Run picks up the connection and transaction stored in the fields, so every Query, Scalar,
 * Execute, Insert and Update made by the action joins that transaction. Insert and Update build
 * their column lists by reflection over the item's type, so its property names must match the
 * table's column names.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using Logo.Core.Extensions;

namespace Logo.Utils
{
    /// <summary>
    /// Runs parameterised T-SQL on one database. Inside Transaction all commands share one
    /// connection and transaction.
    /// </summary>
    public class SqlDatabase
    {
        readonly string _connectionString;
        SqlConnection _connection;
        SqlTransaction _transaction;

        public SqlDatabase(string connectionString)
        {
            _connectionString = connectionString;
        }

        public void Transaction(Action action)
        {
            // A nested call just runs in the outer transaction; only the outermost call commits or
            // rolls back, so an exception in a nested action undoes everything.
            if (_transaction != null)
            {
                action();
                return;
            }
            using (_connection = new SqlConnection(_connectionString))
            {
                _connection.Open();
                _transaction = _connection.BeginTransaction();
                try
                {
                    action();
                    _transaction.Commit();
                }
                catch
                {
                    // Rolling back and rethrowing hands the caller the original exception.
                    _transaction.Rollback();
                    throw;
                }
                finally
                {
                    // Clearing the fields, even after a failure, sends later commands back to
                    // their own short-lived connections.
                    _transaction = null;
                    _connection = null;
                }
            }
        }

        T Run<T>(string sql, object[] args, Func<SqlCommand, T> run)
        {
            var connection = _connection ?? new SqlConnection(_connectionString);
            try
            {
                if (_connection == null) connection.Open();
                using (var command = new SqlCommand(sql, connection, _transaction))
                {
                    for (int i = 0; i < args.Length; i++)
                    {
                        // An argument that is already an SqlParameter keeps its type and size,
                        // which Values relies on for byte[]. Other arguments go through ToDb.
                        // Either way the name is overwritten by position.
                        var parameter = args[i] as SqlParameter ?? new SqlParameter { Value = ToDb(args[i]) };
                        parameter.ParameterName = "@p" + i;
                        command.Parameters.Add(parameter);
                    }
                    return run(command);
                }
            }
            finally
            {
                // Only a connection opened here is disposed; a transaction's connection belongs to
                // Transaction.
                if (_connection == null) connection.Dispose();
            }
        }

        static object ToDb(object value)
        {
            // DateTime.MinValue, the default of an unset DateTime, is stored as NULL just like
            // null.
            if (value == null || value is DateTime date && date == DateTime.MinValue) return DBNull.Value;
            // Enums are sent as their underlying integer; for a short-backed enum, the parameter
            // gets the short value.
            if (value is Enum) return Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()));
            return value;
        }

        /// <summary>Rows of the query as T; values are passed as @p0, @p1, ...</summary>
        public List<T> Query<T>(string sql, params object[] args) where T : new()
        {
            return Run(sql, args, command =>
            {
                var table = new DataTable();
                using (var adapter = new SqlDataAdapter(command))
                    adapter.Fill(table);
                return table.ToList<T>();
            });
        }

        public object Scalar(string sql, params object[] args) => Run(sql, args, command => command.ExecuteScalar());

        public int Execute(string sql, params object[] args) => Run(sql, args, command => command.ExecuteNonQuery());

        /// <summary>The columns of T: writable properties of plain types, LOGICALREF excluded.</summary>
        public static List<PropertyInfo> Columns(Type type)
        {
            // Nullable types are unwrapped, so int? counts as int. Lists and entity references
            // fail IsColumnType and are skipped. LOGICALREF is left out because the database
            // assigns it.
            return type.GetProperties().Where(p => p.CanWrite && p.Name != "LOGICALREF" && IsColumnType(Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType)).ToList();
        }

        static object[] Values(List<PropertyInfo> columns, object item)
        {
            // byte[] goes as varbinary(max) (Size -1), with null mapped to DBNull; all other
            // values pass through ToDb in Run.
            return columns.Select(c => c.PropertyType == typeof(byte[]) ? new SqlParameter { SqlDbType = SqlDbType.VarBinary, Size = -1, Value = c.GetValue(item) ?? DBNull.Value } : c.GetValue(item)).ToArray();
        }

        static bool IsColumnType(Type type) => type.IsPrimitive || type.IsEnum || type == typeof(string) || type == typeof(DateTime) || type == typeof(decimal) || type == typeof(byte[]);

        /// <summary>Inserts the columns of item into table and returns the new LOGICALREF.</summary>
        public int Insert(string table, object item)
        {
            var columns = Columns(item.GetType());
            // For columns A and B this gives "INSERT INTO T (A, B) VALUES (@p0, @p1); SELECT
            // CAST(SCOPE_IDENTITY() AS int)". The second statement returns the identity created in
            // this scope.
            var sql = $"INSERT INTO {table} ({string.Join(", ", columns.Select(c => c.Name))}) VALUES ({string.Join(", ", columns.Select((c, i) => "@p" + i))}); SELECT CAST(SCOPE_IDENTITY() AS int)";
            return Convert.ToInt32(Scalar(sql, Values(columns, item)));
        }

        /// <summary>Writes the columns of item to its row; returns the rows affected.</summary>
        public int Update(string table, object item, int logicalRef)
        {
            var columns = Columns(item.GetType());
            // The key is bound after all the columns: with two columns the filter is LOGICALREF =
            // @p2, and logicalRef is appended as the last argument.
            var sql = $"UPDATE {table} SET {string.Join(", ", columns.Select((c, i) => c.Name + " = @p" + i))} WHERE LOGICALREF = @p{columns.Count}";
            return Execute(sql, Values(columns, item).Concat(new object[] { logicalRef }).ToArray());
        }
    }
}
