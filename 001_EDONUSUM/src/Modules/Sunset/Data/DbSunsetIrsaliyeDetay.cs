/*
 * Loads the SUNSET_IRSALIYE_DETAY lines of one dispatch through the shared SunsetDatabase;
 * FindByOptions calls it once per dispatch when details are requested.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetIrsaliyeDetay
    {
        private readonly SunsetDatabase _database;

        public DbSunsetIrsaliyeDetay(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public List<SUNSET_IRSALIYE_DETAY> FindByDispatchId(int dispatchId)
        {
            // Ids of zero or less throw instead of querying.
            if (dispatchId <= 0) throw new ArgumentOutOfRangeException(nameof(dispatchId));

            string query = $"SELECT * FROM SUNSET_IRSALIYE_DETAY WHERE IRSALIYE_ID = {dispatchId}";
            return _database.ExecuteList<SUNSET_IRSALIYE_DETAY>(query);
        }
    }
}
