/*
 * Fetches one driver row from END_DRIVER by number through the shared BelrevelDatabase, returning
 * the first mapped DRIVER or the default when none matches; numbers of zero or below throw before
 * querying.
 */
using System;
using System.Data.SqlClient;
using System.Linq;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public class BelrevelDriverDatabase
    {

        private readonly BelrevelDatabase _database;

        public BelrevelDriverDatabase(BelrevelDatabase database)
        {
            if (database == null) throw new ArgumentNullException("database");
            _database = database;
        }

        public Models.DRIVER SoforTCBilgisiGetir(int soferNo)
        {
            if (soferNo <= 0) throw new ArgumentOutOfRangeException("soferNo");
            string sql = string.Format("SELECT * FROM END_DRIVER WHERE NUMBER = {0}", soferNo);
            return _database.ExecuteList<Models.DRIVER>(sql).FirstOrDefault();
        }
    }
}
