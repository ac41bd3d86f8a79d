/*
 * Fetches one SUNSET_RECETELER row by ID, reading only five columns.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System.Linq;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetRecete
    {
        private readonly SunsetDatabase _database;

        public DbSunsetRecete(SunsetDatabase database)
        {
            this._database = database;
        }

        public SUNSET_RECETELER ReferansIleBul(int id)
        {
            // Any id is queried as given; the result's other properties keep their defaults, and
            // no match gives null.
            var query = $@"
SELECT ID
      ,RECETE_NO
      ,ADI
      ,TURU
      ,KODU
FROM SUNSET_RECETELER
WHERE ID = {id}";

            return _database.ExecuteList<SUNSET_RECETELER>(query).FirstOrDefault();
        }
    }
}
