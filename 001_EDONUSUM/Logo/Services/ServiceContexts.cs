/*
 * Loads and inserts invoices and dispatches together with their dependent records through the
 * tables of one period. PeriodServiceContext builds one InvoiceService and one DispatchService,
 * and both share the PeriodContext passed in. Each find method fetches the head record by its
 * reference and returns null early when it is missing. Otherwise it attaches each related record
 * or list only when its flag is set. Each insert method checks its number templates before writing
 * anything. Then, in one transaction, it inserts the head record first, copies the new LOGICALREF
 * into each dependent record before inserting it, and moves the template's last number at the very
 * end.
 */
using System;
using System.Linq;
using Logo.Models;

namespace Logo.Services
{
    public class FirmServiceContext
    {
        public FirmServiceContext(FirmContext firmContext)
        {
        }
    }

    public class PeriodServiceContext
    {
        public PeriodServiceContext(PeriodContext periodContext)
        {
            // Both services get the same PeriodContext, so they read and write the same period
            // tables.
            Invoice = new InvoiceService(periodContext);
            Dispatch = new DispatchService(periodContext);
        }

        public InvoiceService Invoice { get; }
        public DispatchService Dispatch { get; }
    }

    /// <summary>Whole invoices: the invoice with its stock fiche, lines, customer line, payments and e-document detail.</summary>
    public class InvoiceService
    {
        readonly PeriodContext _period;

        internal InvoiceService(PeriodContext period)
        {
            _period = period;
        }

        /// <summary>The invoice with the chosen related records, or null when there is no such invoice.</summary>
        public LG_FFF_PP_INVOICE FaturaBul(int invoiceRef, bool clCard, bool stLines, bool stFiche, bool clfLine, bool payTrans, bool eInvoiceDet, bool eArchiveDet)
        {
            var invoice = _period.INVOICE.ReferansIleBul(invoiceRef);
            // Returning before any related lookup means a missing invoice never triggers the
            // per-flag queries below.
            if (invoice == null)
                return null;
            // The customer card lives in the firm-level tables rather than the period, and is
            // found through the invoice's CLIENTREF.
            if (clCard) invoice.CLCARD = _period.FirmContext.CLCARD.ReferansIleBul(invoice.CLIENTREF);
            // Lines sharing an INVOICELNNO still come back in a fixed order because LOGICALREF
            // breaks the tie.
            if (stLines) invoice.STLINES = _period.STLINE.Where("INVOICEREF = @p0 ORDER BY INVOICELNNO, LOGICALREF", invoiceRef);
            if (stFiche) invoice.STFICHE = _period.STFICHE.FaturaReferansiIleBul(invoiceRef);
            // Only the first matching customer transaction line is kept; with none, CLFLINE
            // becomes null.
            if (clfLine) invoice.CLFLINE = _period.CLFLINE.Where("SOURCEFREF = @p0", invoiceRef).FirstOrDefault();
            // Payments are limited to the MODULENR.BORC_ALACAK module, so rows from other modules
            // that carry the same FICHEREF are left out; they are returned in PAYNO order.
            if (payTrans) invoice.PAYTRANS = _period.PAYTRANS.Where("FICHEREF = @p0 AND MODULENR = @p1 ORDER BY PAYNO", invoiceRef, MODULENR.BORC_ALACAK);
            if (eInvoiceDet) invoice.EINVOICEDET = _period.EINVOICEDET.FaturaReferansiIleBul(invoiceRef);
            if (eArchiveDet) invoice.EARCHIVEDET = _period.EARCHIVEDET.FaturaReferansiIleBul(invoiceRef);
            return invoice;
        }

        /// <summary>
        /// Inserts the invoice and what hangs on it as a new document, sets LOGICALREF on each
        /// inserted record and moves the given number templates forward. All or nothing.
        /// </summary>
        public void Ekle(LG_FFF_PP_INVOICE invoice, int? fisNumaraSablonu, int? irsaliyeNumaraSablonu)
        {
            var ldocnum = _period.FirmContext.LogoContext.LDOCNUM;
            // A null or non-positive template is skipped, because a lifted comparison with null is
            // false. For example, with null and 5 only template 5 is checked. Any missing template
            // throws before the transaction starts, so nothing is written.
            foreach (var sablon in new[] { fisNumaraSablonu, irsaliyeNumaraSablonu })
                if (sablon > 0 && ldocnum.ReferansIleBul(sablon.Value) == null)
                    throw new Exception($"{sablon} referanslı fiş numara şablonu bulunamadı");
            _period.INVOICE.Db.Transaction(() =>
            {
                // The invoice must be inserted first, because its new LOGICALREF is what every
                // dependent record below is pointed at.
                _period.INVOICE.Ekle(invoice);
                var fiche = invoice.STFICHE;
                if (fiche != null)
                {
                    fiche.INVOICEREF = invoice.LOGICALREF;
                    // The stock fiche is linked back to the invoice and carries the invoice number
                    // as INVNO.
                    fiche.INVNO = invoice.FICHENO;
                    _period.STFICHE.Ekle(fiche);
                }
                invoice.STLINES?.ForEach(line =>
                {
                    line.INVOICEREF = invoice.LOGICALREF;
                    // The fiche has to be inserted above this step so its LOGICALREF is already
                    // set. When there is no fiche, the lines get STFICHEREF 0.
                    line.STFICHEREF = fiche?.LOGICALREF ?? 0;
                    _period.STLINE.Ekle(line);
                });
                if (invoice.CLFLINE != null)
                {
                    invoice.CLFLINE.SOURCEFREF = invoice.LOGICALREF;
                    // The customer line takes the invoice number as its TRANNO.
                    invoice.CLFLINE.TRANNO = invoice.FICHENO;
                    _period.CLFLINE.Ekle(invoice.CLFLINE);
                }
                invoice.PAYTRANS?.ForEach(payTrans =>
                {
                    payTrans.FICHEREF = invoice.LOGICALREF;
                    _period.PAYTRANS.Ekle(payTrans);
                });
                if (invoice.EINVOICEDET != null)
                {
                    invoice.EINVOICEDET.INVOICEREF = invoice.LOGICALREF;
                    // As with the lines, STFREF is 0 when the invoice has no stock fiche.
                    invoice.EINVOICEDET.STFREF = fiche?.LOGICALREF ?? 0;
                    _period.EINVOICEDET.Ekle(invoice.EINVOICEDET);
                }
                if (invoice.EARCHIVEDET != null)
                {
                    invoice.EARCHIVEDET.INVOICEREF = invoice.LOGICALREF;
                    invoice.EARCHIVEDET.STFREF = fiche?.LOGICALREF ?? 0;
                    _period.EARCHIVEDET.Ekle(invoice.EARCHIVEDET);
                }
                // Template numbers move only after every insert has run, inside the same
                // transaction.
                if (fisNumaraSablonu > 0)
                    ldocnum.SonNumarayiAta(fisNumaraSablonu.Value, invoice.FICHENO);
                // The dispatch template is checked above even without a fiche, but it is only
                // advanced when a fiche exists to take its number from.
                if (irsaliyeNumaraSablonu > 0 && fiche != null)
                    ldocnum.SonNumarayiAta(irsaliyeNumaraSablonu.Value, fiche.FICHENO);
            });
        }
    }

    /// <summary>Dispatches: a stock fiche with its lines, e-dispatch detail and document detail.</summary>
    public class DispatchService
    {
        readonly PeriodContext _period;

        internal DispatchService(PeriodContext period)
        {
            _period = period;
        }

        /// <summary>
        /// Inserts the fiche, its lines, the e-dispatch detail (by STFREF) and the document detail,
        /// sets fiche.LOGICALREF and moves the template's last assigned number to the fiche number.
        /// All or nothing.
        /// </summary>
        public void Ekle(LG_FFF_PP_STFICHE fiche, int fiseNoSablonReferansi)
        {
            var ldocnum = _period.FirmContext.LogoContext.LDOCNUM;
            // Unlike the invoice insert, a template is mandatory here; a missing one throws before
            // any write.
            if (ldocnum.ReferansIleBul(fiseNoSablonReferansi) == null)
                throw new Exception($"{fiseNoSablonReferansi} referanslı fiş numara şablonu bulunamadı");
            _period.STFICHE.Db.Transaction(() =>
            {
                // The fiche goes in first so that its LOGICALREF can be copied into the lines, the
                // e-dispatch detail and the document detail.
                _period.STFICHE.Ekle(fiche);
                fiche.STLINES?.ForEach(line =>
                {
                    line.STFICHEREF = fiche.LOGICALREF;
                    _period.STLINE.Ekle(line);
                });
                if (fiche.EINVOICEDET != null)
                {
                    fiche.EINVOICEDET.STFREF = fiche.LOGICALREF;
                    _period.EINVOICEDET.Ekle(fiche.EINVOICEDET);
                }
                if (fiche.DetayliBilgi != null)
                {
                    fiche.DetayliBilgi.FICHEREF = fiche.LOGICALREF;
                    _period.PERDOC.Ekle(fiche.DetayliBilgi);
                }
                // The template is always advanced, to the fiche's own FICHENO.
                ldocnum.SonNumarayiAta(fiseNoSablonReferansi, fiche.FICHENO);
            });
        }

        /// <summary>The fiche with the chosen related records, or null when there is no such fiche.</summary>
        public LG_FFF_PP_STFICHE StokFisiBul(int ficheRef, bool clCard, bool stLines, bool items, bool units, bool shipInfo, bool eInvoiceDet, bool perDoc)
        {
            var firm = _period.FirmContext;
            var fiche = _period.STFICHE.ReferansIleBul(ficheRef);
            // A missing fiche returns null before any related lookup.
            if (fiche == null)
                return null;
            if (clCard) fiche.CLCARD = firm.CLCARD.ReferansIleBul(fiche.CLIENTREF);
            // Items and units are loaded only together with the lines; with stLines false, the
            // items and units flags have no effect.
            if (stLines)
            {
                fiche.STLINES = _period.STLINE.Where("STFICHEREF = @p0 ORDER BY STFICHELNNO, LOGICALREF", ficheRef);
                foreach (var line in fiche.STLINES)
                {
                    // Each line's item and unit are looked up one by one, by STOCKREF and UOMREF.
                    if (items) line.ITEMS = firm.ITEMS.ReferansIleBul(line.STOCKREF);
                    if (units) line.UNITSETL = firm.UNITSETL.ReferansIleBul(line.UOMREF);
                }
            }
            if (shipInfo) fiche.SHIPINFO = firm.SHIPINFO.ReferansIleBul(fiche.SHIPINFOREF);
            if (eInvoiceDet) fiche.EINVOICEDET = _period.EINVOICEDET.StokFisiReferansiIleBul(ficheRef);
            // Only the first PERDOC row with this FICHEREF is attached.
            if (perDoc) fiche.DetayliBilgi = _period.PERDOC.Where("FICHEREF = @p0", ficheRef).FirstOrDefault();
            return fiche;
        }
    }
}
