/*
 * Reads and marks dispatch rows kept in per-period tables whose names are END_PR followed by month
 * and year. FindByOptions runs FindByDate once for each entry that options.GetDates returns and
 * joins the results in that order. FindByDate first checks sys.tables, so a period with no table
 * yields an empty list instead of a query error. The two update methods store a reference in DESC8
 * or DESC7, and those are the columns the list filters test for emptiness.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using E_DONUSUM.Modules.Belrevel.Models;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public class BelrevelPRDatabase
    {
        private readonly BelrevelDatabase _database;

        public BelrevelPRDatabase(BelrevelDatabase database)
        {
            if (database == null) throw new ArgumentNullException("database");
            _database = database;
        }

        public List<PR> FindByOptions(BelrevelDispatchListOptions options)
        {
            if (options == null) throw new ArgumentNullException("options");

            var dates = options.GetDates();
            return dates
                .Select(x => FindByDate(x, options.IslenenleriGosterme, options.IslenenCariGosterme))
                .SelectMany(x => x)
                .ToList();
        }

        public List<PR> FindByDate(BelrevelDispatchListDateOptions dateOptions, bool IslenenleriGosterme, bool IslenenCariGosterme)
        {
            if (dateOptions == null) throw new ArgumentNullException("dateOptions");

            // Month is not zero-padded: month 3 of 2024 gives END_PR32024, and month 11 of 2024
            // gives END_PR112024.
            var tableExistSql = string.Format("SELECT * FROM sys.tables WHERE name = 'END_PR{0}{1}'", dateOptions.Month,
                dateOptions.Year);
            var tableExistDt = _database.ExecuteDataTable(tableExistSql);

            if (tableExistDt.Rows.Count == 0)
            {
                return new List<PR>();
            }

            // Style 104 parses DATE as dd.mm.yyyy, so rows sort by calendar date rather than as
            // text. Each flag, when true, keeps only the rows whose DESC8 or DESC7 is still empty.
            string sql =
                string.Format(
                    @"SELECT *
FROM END_PR{0}{1}
WHERE YEAR = {2} AND
      MONTH = {3} AND
      (DAY BETWEEN {4} AND {5})
      {6}
      {7}
ORDER BY CONVERT(datetime, [DATE], 104), [TIME]",
                    dateOptions.Month, dateOptions.Year,
                    dateOptions.Year, dateOptions.Month,
                    dateOptions.StartDay, dateOptions.EndDay, IslenenleriGosterme ? "AND [DESC8] = ''" : string.Empty,
                    IslenenCariGosterme ? "AND [DESC7] = ''" : string.Empty);
            return _database.ExecuteList<PR>(sql);
        }

        public void IrsaliyeFisReferansiniGuncelle(int year, int month, int id, int stficheRef)
        {
            // Once DESC8 holds a value, the row drops out of FindByDate whenever
            // IslenenleriGosterme is set.
            var sql = string.Format("UPDATE END_PR{0}{1} SET DESC8 = '{2}' WHERE NUMBER = {3}", month, year, stficheRef,
                id);
            _database.ExecuteNonQuery(sql);
        }

        public void IrsaliyeFisReferansiniGuncelleCari(int year, int month, int id, int stficheRef)
        {
            // This writes DESC7, which the list query filters on when the Cari box is checked.
            var sql = string.Format("UPDATE END_PR{0}{1} SET DESC7 = '{2}' WHERE NUMBER = {3}", month, year, stficheRef,
                id);
            _database.ExecuteNonQuery(sql);
        }
    }
}
