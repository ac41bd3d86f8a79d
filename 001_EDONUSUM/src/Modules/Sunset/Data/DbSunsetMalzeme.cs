/*
 * Lists the materials of one recipe by joining its SUNSET_RECETE_DETAY lines to SUNSET_MALZEMELER;
 * FindByOptions uses it to fill a dispatch's Malzemeler.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Collections.Generic;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetMalzeme
    {
        private readonly SunsetDatabase _database;

        public DbSunsetMalzeme(SunsetDatabase database)
        {
            this._database = database;
        }

        public List<SUNSET_MALZEMELER> ReceteMalzemeleriniAl(int receteId)
        {
            if (receteId <= 0) throw new ArgumentOutOfRangeException(nameof(receteId));

            // One row per recipe line in line-ID order, so a repeated material appears twice, and
            // a line whose material is missing still yields a row with null material columns.
            var query = $@"SELECT SUNSET_MALZEMELER.*, SUNSET_RECETE_DETAY.ID AS SUNSET_RECETE_DETAY_ID
FROM SUNSET_RECETE_DETAY
LEFT JOIN SUNSET_MALZEMELER ON SUNSET_MALZEMELER.ID = SUNSET_RECETE_DETAY.MALZEME_ID
WHERE SUNSET_RECETE_DETAY.RECETE_ID = {receteId}
ORDER BY SUNSET_RECETE_DETAY_ID";

            return _database.ExecuteList<SUNSET_MALZEMELER>(query);
        }
    }
}
