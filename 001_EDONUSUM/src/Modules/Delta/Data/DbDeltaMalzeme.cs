/*
 * Reads one Companent row by its Ident through the shared DeltaDatebase and maps it to
 * DELTA_MALZEME.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaMalzeme
    {
        private readonly DeltaDatebase _database;

        public DbDeltaMalzeme(DeltaDatebase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public DELTA_MALZEME FindByIdent(string id)
        {
            // Only Ident (aliased as ldent), Name and Description are read. A null id is sent as
            // an empty string.
            var sql = "SELECT Ident AS ldent , Name , Description FROM Companent WHERE Ident = @id";
            return _database.ExecuteList<DELTA_MALZEME>(sql, new SqlParameter("@id", id ?? string.Empty)).FirstOrDefault();
        }
    }
}
