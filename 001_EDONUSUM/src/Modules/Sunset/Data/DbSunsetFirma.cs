/*
 * Looks up SUNSET_FIRMALAR rows through the shared SunsetDatabase, by CARINO or by ID, returning
 * the first match or null.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Data.SqlClient;
using System.Linq;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetFirma
    {
        private readonly SunsetDatabase _database;

        public DbSunsetFirma(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public SUNSET_FIRMALAR FindByNumber(string number)
        {
            // A null number is rejected with ArgumentOutOfRangeException, not
            // ArgumentNullException.
            if (number == null) throw new ArgumentOutOfRangeException(nameof(number));

            string query = "SELECT * FROM SUNSET_FIRMALAR WHERE CARINO = @number";
            return _database.ExecuteList<SUNSET_FIRMALAR>(query, new SqlParameter("@number", number)).FirstOrDefault();

        }

        public SUNSET_FIRMALAR FirmaBilgiGetir(string firmno)
        {

            string query = "SELECT * FROM SUNSET_FIRMALAR WHERE ID = @firmno";
            // A null firmno is sent as DBNull, and ID = NULL matches no row under SQL Server's
            // default null handling, so the result is null.
            return _database.ExecuteList<SUNSET_FIRMALAR>(query, new SqlParameter("@firmno", (object)firmno ?? DBNull.Value)).FirstOrDefault();

        }



    }
}
