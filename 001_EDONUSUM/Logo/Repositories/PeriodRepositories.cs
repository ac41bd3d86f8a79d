/*
 * Repositories for one period's tables. Invoice and stock fiche lookups build parameterised WHERE
 * clauses. The two number generators query the table once per candidate and step it with
 * TextHelper.IncrementText until no row uses it. InvoiceRepository.Guncelle writes the invoice and
 * then advances the number template through the shared LdocnumRepository. The SonEklenen methods
 * return the matching row with the highest LOGICALREF, or null.
 */
using System.Collections.Generic;
using System.Linq;
using Logo.Core.Text;
using Logo.Models;
using Logo.Models.Filter;
using Logo.Modules.EInvoice;
using Logo.Utils;

namespace Logo.Repositories
{
    public class InvoiceRepository : Repository<LG_FFF_PP_INVOICE>
    {
        readonly LdocnumRepository _ldocnum;

        internal InvoiceRepository(SqlDatabase db, string table, LdocnumRepository ldocnum) : base(db, table)
        {
            _ldocnum = ldocnum;
        }

        public List<LG_FFF_PP_INVOICE> FiltreIleBul(InvoiceFilterModel filter)
        {
            var conditions = new List<string> { "1 = 1" };
            var args = new List<object>();
            // Both dates are cut to their day, so the range runs from midnight of StartDate to
            // midnight of EndDate.
            if (filter.StartDate.HasValue)
            {
                conditions.Add($"DATE_ >= @p{args.Count}");
                args.Add(filter.StartDate.Value.Date);
            }
            if (filter.EndDate.HasValue)
            {
                conditions.Add($"DATE_ <= @p{args.Count}");
                args.Add(filter.EndDate.Value.Date);
            }
            if (filter.TrCodes != null && filter.TrCodes.Count > 0)
            {
                // Names are built from args.Count before AddRange. With both dates and TrCodes [7,
                // 8], the clause is "TRCODE IN (@p2, @p3)" and args hold the dates, then 7 and 8.
                conditions.Add($"TRCODE IN ({string.Join(", ", filter.TrCodes.Select((t, i) => "@p" + (args.Count + i)))})");
                args.AddRange(filter.TrCodes.Cast<object>());
            }
            return Db.Query<LG_FFF_PP_INVOICE>($"SELECT * FROM {Table} WHERE {string.Join(" AND ", conditions)} ORDER BY DATE_, LOGICALREF", args.ToArray());
        }

        /// <summary>The first number at or after startNo that no invoice (of trcode, when given) uses.</summary>
        public string KullanilabilirFaturaNumarasiUret(string startNo, INVOICE_TRCODE? trcode = null)
        {
            var textHelper = new TextHelper();
            // Without trcode, a number used by an invoice of any type counts as taken. If
            // "IRS000041" and "IRS000042" exist, the loop returns "IRS000043" after three queries.
            while (trcode.HasValue ? Where("FICHENO = @p0 AND TRCODE = @p1", startNo, trcode.Value).Count > 0 : Where("FICHENO = @p0", startNo).Count > 0)
                startNo = textHelper.IncrementText(startNo);
            return startNo;
        }

        public bool EFaturaNumarasiKontrolEt(string number) => EInvoiceNumber.IsValid(number);

        /// <summary>
        /// Writes the invoice row and, when fisSerileriSayac names a template, moves its last
        /// assigned number forward to the invoice's number. Returns the invoice rows affected.
        /// </summary>
        public int Guncelle(LG_FFF_PP_INVOICE invoice, int fisSerileriSayac)
        {
            var count = Guncelle(invoice);
            // The template moves only when exactly one invoice row was written and
            // fisSerileriSayac is above 0, so 0 means no template.
            if (count == 1 && fisSerileriSayac > 0)
                _ldocnum.SonNumarayiAta(fisSerileriSayac, invoice.FICHENO);
            return count;
        }

        public LG_FFF_PP_INVOICE SonEklenenEFaturayiAl() => Last("EINVOICE = @p0", INVOICE_EINVOICE.EFatura);

        public LG_FFF_PP_INVOICE SonEklenenEArsiviAl() => Last("EINVOICE = @p0", INVOICE_EINVOICE.EArsiv);

        public LG_FFF_PP_INVOICE SonEklenenEArsivInternetiAl() => Last("EINVOICE = @p0", INVOICE_EINVOICE.EArsivInternet);

        /// <summary>
        /// KagitFatura is 0, the value shared with NONE, and only invoices of the given trcode
        /// count.
        /// </summary>
        public LG_FFF_PP_INVOICE SonEklenenKagitFaturayiAl(INVOICE_TRCODE trcode) => Last("EINVOICE = @p0 AND TRCODE = @p1", INVOICE_EINVOICE.KagitFatura, trcode);
    }

    public class StficheRepository : Repository<LG_FFF_PP_STFICHE>
    {
        internal StficheRepository(SqlDatabase db, string table) : base(db, table) { }

        /// <summary>
        /// Returns the first match only, in no fixed order when several fiches share the invoice.
        /// </summary>
        public LG_FFF_PP_STFICHE FaturaReferansiIleBul(int invoiceRef) => Where("INVOICEREF = @p0", invoiceRef).FirstOrDefault();

        /// <summary>
        /// With trcode null, a fiche of any type matches the number.
        /// </summary>
        public LG_FFF_PP_STFICHE FisNumarasiIleBul(string ficheNo, STFICHE_TRCODE? trcode = null) =>
            (trcode.HasValue ? Where("FICHENO = @p0 AND TRCODE = @p1", ficheNo, trcode.Value) : Where("FICHENO = @p0", ficheNo)).FirstOrDefault();

        public LG_FFF_PP_STFICHE SonEklenenStokFisiniAl(STFICHE_TRCODE trcode) => Last("TRCODE = @p0", trcode);

        /// <summary>The first number at or after startNo that no stock fiche of trcode uses.</summary>
        public string KullanilabilirIrsaliyeNumarasiUret(string startNo, STFICHE_TRCODE trcode)
        {
            var textHelper = new TextHelper();
            // Unlike the invoice version, trcode is required, so a number is free as long as no
            // fiche of that trcode uses it.
            while (FisNumarasiIleBul(startNo, trcode) != null)
                startNo = textHelper.IncrementText(startNo);
            return startNo;
        }
    }

    public class EinvoicedetRepository : Repository<LG_FFF_PP_EINVOICEDET>
    {
        internal EinvoicedetRepository(SqlDatabase db, string table) : base(db, table) { }

        public LG_FFF_PP_EINVOICEDET FaturaReferansiIleBul(int invoiceRef) => Where("INVOICEREF = @p0", invoiceRef).FirstOrDefault();

        /// <summary>
        /// Internal, so only this assembly can look details up by stock fiche.
        /// </summary>
        internal LG_FFF_PP_EINVOICEDET StokFisiReferansiIleBul(int ficheRef) => Where("STFREF = @p0", ficheRef).FirstOrDefault();
    }

    public class EarchivedetRepository : Repository<LG_FFF_PP_EARCHIVEDET>
    {
        internal EarchivedetRepository(SqlDatabase db, string table) : base(db, table) { }

        public LG_FFF_PP_EARCHIVEDET FaturaReferansiIleBul(int invoiceRef) => Where("INVOICEREF = @p0", invoiceRef).FirstOrDefault();
    }
}
