/*
 * Reads and marks SecondWeightLog rows. FindByOptions builds one SELECT joined with Firm,
 * Companent and TagList, adds optional date and Opsiyon11/Opsiyon12 filters, and can attach a
 * DELTA_FIRMALAR to each row. UpdateOpsiyon11 and UpdateOpsiyon12 write a positive reference into
 * the columns those filters test, so the marked rows drop out of later filtered lists.
 * FindByFirmaAdVeAdres fetches a single row by Status and Opsiyon3.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using E_DONUSUM.Modules.Delta.models;
using System.Data.SqlClient;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaIrsaliye
    {
        private readonly DeltaDatebase _database;

        public DbDeltaIrsaliye(DeltaDatebase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public List<DELTA_IRSALIYELER> FindByOptions(DeltaDispatchListOptions options,  bool includeCustomers = false)
        {
            // Commas in Opsiyon1 become dots so that PARSENAME can split the value from the right.
            // 'A,B,C' gives Sname A, Family B and TC C, while 'A,B' gives Family A, TC B and a
            // NULL Sname. Surucu prefers TagList.Opt1 over Opsiyon1. A TagList row joins only when
            // both Plate and the component name match.
            var sql = @"
            SELECT I.* , S.* , J.* , C.Ident ,C.Name 
            , ISNULL(S.Opt1, I.Opsiyon1) AS Surucu , FirstWeight AS ilkTArti , SecondWeight AS ikinciTarti , Net AS NetTarti , J.Ident AS CariNo 
	        , ISNULL(I.Component, C.Name ) AS MalzemeAdi , ISNULL(J.Name , I.Firm) AS CariName , C.Ident AS MalzemeKodu ,
            PARSENAME(REPLACE(Opsiyon1,',','.'),3) as Sname, 
            PARSENAME(REPLACE(Opsiyon1,',','.'),2) as Family,
	        PARSENAME(REPLACE(Opsiyon1,',','.'),1) as TC
            FROM SecondWeightLog AS I 
            LEFT JOIN Firm AS J ON  I.Firm = J.Name 
            LEFT JOIN Companent AS C ON I.Component = C.Name
            LEFT JOIN TagList AS S ON I.Plate = S.Plate and C.Name=S.Companent ";

            // A null options adds no WHERE clause, so every joined log row is returned.
            if (options != null)
            {
                var where = new List<string>();
                // The time part is dropped, so the start bound is midnight of StartDate and the end bound
                // midnight of the day after EndDate. Style 104 parses the dd.mm.yyyy text.
                if (options.StartDate.HasValue) where.Add("I.CDate >= CONVERT(datetime, '" + options.StartDate.Value.ToString("dd.MM.yyyy") + "', 104)");
                if (options.EndDate.HasValue) where.Add("I.CDate < CONVERT(datetime, '" + options.EndDate.Value.AddDays(1).ToString("dd.MM.yyyy") + "', 104)");
                // Each flag keeps only rows whose column is NULL or 0, meaning rows that
                // UpdateOpsiyon11 or UpdateOpsiyon12 has not yet marked.
                if (options.IslenenCariGosterme) where.Add("(I.Opsiyon11 IS NULL OR I.Opsiyon11 = 0)");        // 0: Gösterme
                if (options.IslenenIrsalityeGosterme) where.Add("(I.Opsiyon12 IS NULL OR I.Opsiyon12 = 0)");   // 0: Gösterme

                // Conditions are joined with AND. With none set, no WHERE is appended.
                if (where.Count > 0) sql += " WHERE " + string.Join(" AND ", where);
            }

            var list = _database.ExecuteList<DELTA_IRSALIYELER>(sql);

            if (includeCustomers)
            {
                var customers = new List<DELTA_FIRMALAR>();

                foreach (var dispatch in list)
                {
                    // Rows without a CariNo keep no Firmalar.
                    if (dispatch.CariNo == null) continue;

                    // customers caches the firms already read, so each distinct CariNo that exists
                    // in Firm costs one FindByIdent query. An Ident with no Firm row is queried
                    // again every time it appears.
                    var customer = customers.FirstOrDefault(x => x.Ident == dispatch.CariNo);
                    if (customer == null)
                    {
                        customer = _database.Firma.FindByIdent(dispatch.CariNo);
                        if (customer == null) continue;
                        customers.Add(customer);
                    }
                    dispatch.Firmalar = customer;
                }
            }

            return list;
        }
        /// <summary>
        /// Writes stficheRef into Opsiyon12 of every row with this SevkNo, and both values must be
        /// positive. Afterwards those rows are excluded whenever IslenenIrsalityeGosterme is set.
        /// </summary>
        public void UpdateOpsiyon12(long dispatchRef , int stficheRef)
        {
            if (dispatchRef <= 0) throw new ArgumentOutOfRangeException(nameof(dispatchRef));
            if (stficheRef <= 0) throw new ArgumentOutOfRangeException(nameof(stficheRef));

            var sql = string.Format("UPDATE SecondWeightLog SET Opsiyon12 = {0} WHERE SevkNo = {1}", stficheRef , dispatchRef);
            _database.ExecuteNonQuery(sql);
        }

        /// <summary>
        /// The Opsiyon11 counterpart of UpdateOpsiyon12. Marked rows are hidden when
        /// IslenenCariGosterme is set.
        /// </summary>
        public void UpdateOpsiyon11(long dispatchRef, int stficheRef)
        {
            if (dispatchRef <= 0) throw new ArgumentOutOfRangeException(nameof(dispatchRef));
            if (stficheRef <= 0) throw new ArgumentOutOfRangeException(nameof(stficheRef));

           var sql = string.Format("UPDATE SecondWeightLog SET Opsiyon11 = {0} WHERE SevkNo = {1}", stficheRef, dispatchRef);
            _database.ExecuteNonQuery(sql);
            
        }

        /// <summary>
        /// Returns the first row with this Status and Opsiyon3, or the default value. Quotes in
        /// adres are doubled so the value stays a single SQL string literal, for example O'Tel
        /// becomes 'O''Tel'.
        /// </summary>
        public DELTA_IRSALIYELER FindByFirmaAdVeAdres( int durum , string adres)
        {
            if (durum < 0)  throw new ArgumentOutOfRangeException(nameof(durum));
            if (adres == null) throw new ArgumentOutOfRangeException(nameof(adres));

            var sql = string.Format("SELECT * FROM SecondWeightLog WHERE Status  = {0} AND Opsiyon3 = '{1}'", durum, adres.Replace("'", "''"));
            return _database.ExecuteList<DELTA_IRSALIYELER>(sql).FirstOrDefault();

        }
    }
}
