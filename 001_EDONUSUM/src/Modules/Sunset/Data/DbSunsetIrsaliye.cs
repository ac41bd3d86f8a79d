/*
 * Reads dispatch rows from SUNSET_IRSALIYELER with optional date and processed-state filters, then
 * fills related data in memory: DOKUM_SEKLI always, and on request the customer, detail lines and
 * recipe materials, each through another repository reached from the shared SunsetDatabase. The
 * two update methods set the STFICHEREF1 and STFICHEREF2 marks that the processed-state filters
 * test, so a dispatch marked by them drops out of later filtered lists.
 */
using E_DONUSUM.Modules.Sunset.Models;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class DbSunsetIrsaliye
    {
        private readonly SunsetDatabase _database;

        public DbSunsetIrsaliye(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }

        public List<SUNSET_IRSALIYELER> FindByOptions(SunsetDispatchListOptions options, bool includeCustomers = false, bool includeDetails = false, bool includeItems = false)
        {

            // The LEFT JOIN keeps dispatches with no matching order row; for those
            // ToplamSiparisMiktari falls back to the dispatch's own MIKTAR.
            var query = @"
SELECT I.*
      , ISNULL(S.MIKTAR, I.MIKTAR) AS ToplamSiparisMiktari
FROM SUNSET_IRSALIYELER I
LEFT JOIN SUNSET_URETIM_SIPARISLERI S ON S.ID = I.SIPARIS_ID";

            // With null options, or options that set no condition, no WHERE is added and every
            // dispatch is read.
            if (options != null)
            {
                var wheres = new List<string>();

                // Only the date is sent. Style 104 reads dd.mm.yyyy as midnight, so the end bound
                // is midnight at the start of the day after EndDate, and the whole of EndDate is in.
                if (options.StartDate.HasValue)
                    wheres.Add($"I.TARIH >= CONVERT(datetime, '{options.StartDate.Value.ToString("dd.MM.yyyy")}', 104)");

                if (options.EndDate.HasValue)
                    wheres.Add($"I.TARIH < CONVERT(datetime, '{options.EndDate.Value.AddDays(1).ToString("dd.MM.yyyy")}', 104)");

                // A null or zero STFICHEREF1 counts as not yet processed; UpdateSTFICHEREF1 only
                // writes positive values.
                if (options.IslenenIrsalityeGosterme)
                    wheres.Add("(I.STFICHEREF1 IS NULL OR I.STFICHEREF1 = 0)");

                if (options.IslenenCariGosterme)
                    wheres.Add("(I.STFICHEREF2 IS NULL OR I.STFICHEREF2 = 0)");

                if (wheres.Count > 0)
                    query += $" WHERE {string.Join(" AND ", wheres)}";
            }

            List<SUNSET_IRSALIYELER> dispatches = _database.ExecuteList<SUNSET_IRSALIYELER>(query);
            // All DOKUM_SEKILLERI rows are loaded once and matched in memory; a blank DOKUM leaves
            // DOKUM_SEKLI unassigned and an unmatched one sets it to null.
            List<SUNSET_DOKUM_SEKILLERI> dokumSekilleri = _database.DokumSekilleri.ToList();

            //Dokum seklini bul ve set et
            foreach (SUNSET_IRSALIYELER dispatch in dispatches)
            {
                if (!string.IsNullOrWhiteSpace(dispatch.DOKUM))
                    dispatch.DOKUM_SEKLI = dokumSekilleri.FirstOrDefault(x => x.DOKUM == dispatch.DOKUM);
            }

            //Musteriyi bul ve set et
            if (includeCustomers)
            {
                // Found customers are cached for this call, so each CARINO costs one query; a
                // number with no row is not cached and is queried again for every dispatch that
                // carries it.
                var cached = new List<SUNSET_FIRMALAR>();

                foreach (SUNSET_IRSALIYELER dispatch in dispatches)
                {
                    // Null numbers are skipped here because FindByNumber throws on null.
                    if (dispatch.MUSTERI_CARINO == null) continue;

                    //Musteriyi once cash olan listeden bul
                    var customer = cached.FirstOrDefault(x => x.CARINO == dispatch.MUSTERI_CARINO);

                    //Listede yoksa sqlden bul
                    if (customer == null)
                    {
                        customer = _database.Firma.FindByNumber(dispatch.MUSTERI_CARINO);
                        //sqlden de bulamazsa continue
                        if (customer == null) continue;
                        else cached.Add(customer);
                    }

                    dispatch.MUSTERI = customer;
                }
            }

            //Detaylari bul ve set et
            if (includeDetails)
            {
                foreach (SUNSET_IRSALIYELER dispatch in dispatches)
                {
                    // One detail query per dispatch, so the query count grows with the list.
                    dispatch.Detaylar = _database.IrsaliyeDetay.FindByDispatchId(dispatch.ID);
                }
            }

            //Malzemeleri bul ve set et
            if (includeItems)
            {
                foreach (SUNSET_IRSALIYELER dispatch in dispatches)
                {
                    // ReceteMalzemeleriniAl throws on ids of zero or less, so those dispatches
                    // keep Malzemeler unassigned.
                    if (dispatch.RECETE_ID.HasValue && dispatch.RECETE_ID.Value > 0)
                    {
                        dispatch.Malzemeler = _database.Malzeme.ReceteMalzemeleriniAl(dispatch.RECETE_ID.Value);
                    }
                }
            }

            return dispatches;
        }

        /// <summary>
        /// Both ids must be positive. Example: dispatchRef 12 and stficheRef 340 set STFICHEREF1 to
        /// 340 on row 12, which then fails the IslenenIrsalityeGosterme filter.
        /// </summary>
        public void UpdateSTFICHEREF1(int dispatchRef, int stficheRef)
        {
            if (dispatchRef <= 0) throw new ArgumentOutOfRangeException(nameof(dispatchRef));
            if (stficheRef <= 0) throw new ArgumentOutOfRangeException(nameof(stficheRef));

            var query = $"UPDATE SUNSET_IRSALIYELER SET STFICHEREF1 = {stficheRef} WHERE ID = {dispatchRef}";
            _database.ExecuteNonQuery(query);
        }

        /// <summary>
        /// Same as UpdateSTFICHEREF1 but for STFICHEREF2, which the IslenenCariGosterme filter
        /// tests.
        /// </summary>
        public void UpdateSTFICHEREF2(int dispatchRef, int stficheRef)
        {
            if (dispatchRef <= 0) throw new ArgumentOutOfRangeException(nameof(dispatchRef));
            if (stficheRef <= 0) throw new ArgumentOutOfRangeException(nameof(stficheRef));

            var query = $"UPDATE SUNSET_IRSALIYELER SET STFICHEREF2 = {stficheRef} WHERE ID = {dispatchRef}";
            _database.ExecuteNonQuery(query);
        }
    }
}
