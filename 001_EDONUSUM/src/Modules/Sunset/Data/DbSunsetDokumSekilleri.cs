/*
 * Keeps a required SunsetDatabase and reads every row of SUNSET_DOKUM_SEKILLERI into model objects
 * through its ExecuteList.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Collections.Generic;

namespace E_DONUSUM.Modules.Sunset.Data
{
    /// <summary>
    /// Pour methods (SUNSET_DOKUM_SEKILLERI).
    /// </summary>
    public class DbSunsetDokumSekilleri
    {
        private readonly SunsetDatabase _database;

        public DbSunsetDokumSekilleri(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public List<SUNSET_DOKUM_SEKILLERI> ToList()
        {
            // The query has no filter, so each call fetches the whole table.
            return _database.ExecuteList<SUNSET_DOKUM_SEKILLERI>("SELECT * FROM SUNSET_DOKUM_SEKILLERI");
        }
    }
}
