/*
 * Looks up one Truck row by its Plate column through the shared DeltaDatebase and returns the
 * first match mapped to DELTA_ARACLAR.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaAraclar
    {
        private readonly DeltaDatebase _database;

        public DbDeltaAraclar(DeltaDatebase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));   
        }

        public DELTA_ARACLAR PlakaIleBul(string plaka)
        {
            var sql = "SELECT * FROM Truck WHERE Plate = @plaka";
            // A null plaka is sent as an empty string. When no row matches, FirstOrDefault yields
            // the default value.
            return _database.ExecuteList<DELTA_ARACLAR>(sql, new SqlParameter("@plaka", plaka ?? string.Empty)).FirstOrDefault();
        }
    }
}
