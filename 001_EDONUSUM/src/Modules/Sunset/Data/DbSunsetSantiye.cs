/*
 * Fetches one SUNSET_SANTIYELER row by ID through the shared SunsetDatabase, or null when none
 * matches.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Linq;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetSantiye
    {
        private readonly SunsetDatabase _database;

        public DbSunsetSantiye(SunsetDatabase database)
        {
            this._database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public SUNSET_SANTIYELER FindById(int id)
        {
            // Ids of zero or less throw before any query runs.
            if (id <= 0) throw new ArgumentOutOfRangeException(nameof(id));

            var query = $"SELECT * FROM SUNSET_SANTIYELER WHERE ID = {id}";
            return _database.ExecuteList<SUNSET_SANTIYELER>(query).FirstOrDefault();
        }
    }
}
