/*
 * Reads Firm rows through the shared DeltaDatebase. It matches on either the Ident or the Name
 * column and returns the first row as DELTA_FIRMALAR, or the default value when none match.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaFirma
    {
        private readonly DeltaDatebase _database;

        public DbDeltaFirma(DeltaDatebase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        /// <summary>
        /// DbDeltaIrsaliye.FindByOptions calls this to attach a customer to each dispatch row. A
        /// null code throws before any query runs.
        /// </summary>
        public DELTA_FIRMALAR FindByIdent(string code)
        {
            if (code == null) throw new ArgumentOutOfRangeException(nameof(code));

            var sql = "SELECT * FROM Firm WHERE Ident = @code";
            return _database.ExecuteList<DELTA_FIRMALAR>(sql, new SqlParameter("@code", code)).FirstOrDefault();
        }

        public DELTA_FIRMALAR FindByName(string FirmaAdi)
        {
            var sql = "SELECT * FROM Firm WHERE Name = @name";
            // A null FirmaAdi is sent as an empty string.
            return _database.ExecuteList<DELTA_FIRMALAR>(sql, new SqlParameter("@name", FirmaAdi ?? string.Empty)).FirstOrDefault();
        }
    }
}
