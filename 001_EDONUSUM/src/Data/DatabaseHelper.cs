/*
 * Runs SQL Server commands against a given connection string. Every call opens and disposes its
 * own connection and command, so nothing stays open between calls. Parameters are attached only
 * when the array is not null. ExecuteList reuses ExecuteDataTable and converts the filled table
 * with ToList<T>, so the whole result is buffered before the list is built.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Logo.Core.Extensions;

namespace E_DONUSUM.Data
{
    public class DatabaseHelper
    {
        public object ExecuteNonQuery(string connectionString, string query, params SqlParameter[] parameters)
        {
            if (connectionString == null) throw new ArgumentNullException(nameof(connectionString));
            if (query == null) throw new ArgumentNullException(nameof(query));

            using (var connection = new SqlConnection(connectionString))
            {
                connection.Open();
                using (var command = new SqlCommand(query, connection))
                {
                    if (parameters != null) command.Parameters.AddRange(parameters);
                    // Returns the affected-row count from SqlCommand.ExecuteNonQuery as a boxed
                    // int, and the usings close the connection as the method returns.
                    return command.ExecuteNonQuery();
                }
            }
        }
        
        public DataTable ExecuteDataTable(string connectionString, string query, params SqlParameter[] parameters)
        {
            if (connectionString == null) throw new ArgumentNullException(nameof(connectionString));
            if (query == null) throw new ArgumentNullException(nameof(query));

            using (var connection = new SqlConnection(connectionString))
            {
                connection.Open();
                using (var command = new SqlCommand(query, connection))
                {
                    if (parameters != null) command.Parameters.AddRange(parameters);
                    using (var adapter = new SqlDataAdapter(command))
                    {
                        var dataTable = new DataTable();
                        // Fill runs the query and loads every row into the new table. The
                        // connection is already open, so Fill leaves it open and the using block
                        // closes it afterwards.
                        adapter.Fill(dataTable);
                        return dataTable;
                    }
                }
            }
        }

        public List<T> ExecuteList<T>(string connectionString, string query, params SqlParameter[] parameters)
            where T : new()
        {
            if (connectionString == null) throw new ArgumentNullException(nameof(connectionString));
            if (query == null) throw new ArgumentNullException(nameof(query));

            // Nulls are rejected here before ExecuteDataTable repeats the same checks.
            return ExecuteDataTable(connectionString, query, parameters).ToList<T>();
        }
    }
}
