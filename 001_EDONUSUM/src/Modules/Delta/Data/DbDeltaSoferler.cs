/*
 * Fetches the first TagList row whose Opt1 equals the given text and maps it to DELTA_SOFORLER.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaSoferler
    {
        private readonly DeltaDatebase _database;

        public DbDeltaSoferler(DeltaDatebase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public DELTA_SOFORLER SoforBilgiGetir(string soforAdi)
        {
            // PARSENAME splits Opt1 at its commas from the right: 'A,B,C' gives Sname A, Family B
            // and TC C.
            var sql = "SELECT S.* ," +
                      "PARSENAME(REPLACE(Opt1,',','.'),3) as Sname, PARSENAME(REPLACE(Opt1, ',', '.'), 2) as Family , PARSENAME(REPLACE(Opt1, ',', '.'), 1) as TC" +
                      " FROM TagList AS S WHERE Opt1 = @soforAdi";
            // A null soforAdi is sent as an empty string.
            return _database.ExecuteList<DELTA_SOFORLER>(sql, new SqlParameter("@soforAdi", soforAdi ?? string.Empty)).FirstOrDefault();
        }
    }
}
