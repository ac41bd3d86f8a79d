/*
 * Gives subclasses one way to reach a database: each derived class supplies only ConnectionString.
 * Every query method checks the query for null, then hands the connection string, query and
 * parameters to the shared DatabaseHelper. That helper opens a fresh connection for each call.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace E_DONUSUM.Data
{
    public abstract class DatabaseBase
    {
        #region Properties
        /// <summary>
        /// The helper has no fields, so one instance per object is enough and each call only passes
        /// ConnectionString through.
        /// </summary>
        protected DatabaseHelper DbHelper = new DatabaseHelper();
        /// <summary>
        /// Read again on every call, so a subclass can return a value that changes between calls.
        /// </summary>
        protected abstract string ConnectionString { get; }
        #endregion

        #region Methods
        /// <summary>
        /// Returns false when opening a connection throws for any reason and true once Open
        /// succeeds. The connection is disposed straight after opening.
        /// </summary>
        public virtual bool HasConnection()
        {
            try
            {
                using (SqlConnection connection = new SqlConnection(ConnectionString))
                {
                    connection.Open();
                }
            }
            catch
            {
                return false;
            }

            return true;
        }

        public virtual object ExecuteNonQuery(string query, params SqlParameter[] parameters)
        {
            if (query == null) throw new ArgumentNullException(nameof(query));
            return DbHelper.ExecuteNonQuery(ConnectionString, query, parameters);
        }

        public virtual DataTable ExecuteDataTable(string query, params SqlParameter[] parameters)
        {
            if (query == null) throw new ArgumentNullException(nameof(query));
            return DbHelper.ExecuteDataTable(ConnectionString, query, parameters);
        }

        public virtual List<T> ExecuteList<T>(string query, params SqlParameter[] parameters) where T : new()
        {
            if (query == null) throw new ArgumentNullException(nameof(query));
            return DbHelper.ExecuteList<T>(ConnectionString, query, parameters);
        }
        #endregion
    }
}
