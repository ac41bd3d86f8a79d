/*
 * Finds one address row in END_DELA for a customer number and an exact address text, querying
 * through the shared BelrevelDatabase and returning the first match or the default.
 */
using System;
using System.Data.SqlClient;
using System.Linq;
using E_DONUSUM.Modules.Belrevel.Models;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public class BelrevelDELADatabase
    {
        private readonly BelrevelDatabase _database;

        public BelrevelDELADatabase(BelrevelDatabase database)
        {
            if (database == null) throw new ArgumentNullException("database");
            _database = database;
        }

        public DELA FindByCustomerNoAndAddress(int customerNo, string address)
        {
            if (customerNo <= 0) throw new ArgumentOutOfRangeException("customerNo");
            if (address == null) throw new ArgumentOutOfRangeException("address");
            // The customer number is formatted into the SQL text, while the address travels
            // separately as the @address parameter.
            var sql = string.Format("SELECT * FROM END_DELA WHERE CUST_NUMBER = {0} AND ADDRESS = @address", customerNo);
            return _database.ExecuteList<DELA>(sql, new SqlParameter("@address", address)).FirstOrDefault();
        }
    }
}
