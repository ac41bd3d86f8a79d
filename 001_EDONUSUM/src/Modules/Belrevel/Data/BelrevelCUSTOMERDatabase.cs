/*
 * Looks up one customer row in END_CUSTOMER by its number through the shared BelrevelDatabase,
 * returning the first mapped CUSTOMER or the default when no row matches.
 */
using System;
using System.Data.SqlClient;
using System.Linq;
using E_DONUSUM.Modules.Belrevel.Models;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public class BelrevelCUSTOMERDatabase
    {
        private readonly BelrevelDatabase _database;

        public BelrevelCUSTOMERDatabase(BelrevelDatabase database)
        {
            if (database == null) throw new ArgumentNullException("database");
            _database = database;
        }

        public CUSTOMER CustomerBilgiGetir(int customerNo)
        {
            // Numbers of zero or below are rejected before any query runs.
            if (customerNo <= 0) throw new ArgumentOutOfRangeException("customerNo");
            var sql = string.Format("SELECT * FROM END_CUSTOMER WHERE NUMBER = {0}", customerNo);
            return _database.ExecuteList<CUSTOMER>(sql).FirstOrDefault();
        }
    }
}
