/*
 * Fetches one SUNSET_SOFORLER row by ID, or null when none matches.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Linq;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetSoferler
    {
        private readonly SunsetDatabase _database;

        public DbSunsetSoferler(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public SUNSET_SOFORLER SoforBilgiGetir(int soferID)
        {
            // Unlike the other id lookups here, the id is not range-checked, so zero or a negative
            // value is simply queried.
            string query = $"SELECT * FROM SUNSET_SOFORLER WHERE ID = '{soferID}'";
            return _database.ExecuteList<SUNSET_SOFORLER>(query).FirstOrDefault();
        }
    }
}
