/*
 * Runs a period's invoice and despatch repositories against the test database. It covers finding
 * the next free document number, checking e-invoice numbers, filtering invoices, and updating an
 * invoice together with a number template. Rows are inserted through the same repositories. Fiche
 * numbers are built from TestDb.Prefix, and the asserts depend on no other row sharing those
 * numbers.
 */
using System;
using System.Linq;
using Logo.Models;
using Logo.Models.Filter;
using Xunit;

namespace Logo.Tests
{
    public class RepositoryTests
    {
        /// <summary>
        /// Inserts an invoice with the given number and type, using the date as both DATE_ and
        /// DOCDATE, and returns it. The tests read LOGICALREF afterwards, so they rely on Ekle
        /// leaving the new row's reference on the object.
        /// </summary>
        static LG_FFF_PP_INVOICE Invoice(PeriodContext period, string ficheNo, INVOICE_TRCODE trcode, DateTime date)
        {
            var invoice = new LG_FFF_PP_INVOICE { FICHENO = ficheNo, TRCODE = trcode, DATE_ = date, DOCDATE = date, CLIENTREF = 1, GUID = Guid.NewGuid().ToString().ToUpper() };
            period.INVOICE.Ekle(invoice);
            return invoice;
        }

        [Fact]
        public void Next_free_number_is_the_first_one_at_or_after_the_start_that_no_row_uses()
        {
            var period = TestDb.Period();
            var p = TestDb.Prefix();
            var date = new DateTime(2026, 12, 1);
            Invoice(period, p + "000001", INVOICE_TRCODE.ToptanSatisFaturasi, date);
            Invoice(period, p + "000002", INVOICE_TRCODE.ToptanSatisFaturasi, date);
            Invoice(period, p + "000004", INVOICE_TRCODE.VerilenHizmetFaturasi, date);

            // Starting from 000001, numbers 1 and 2 are taken and 3 is free, giving 000003.
            // Starting from 000004, the service invoice already holds that number, giving 000005.
            Assert.Equal(p + "000003", period.INVOICE.KullanilabilirFaturaNumarasiUret(p + "000001"));
            Assert.Equal(p + "000005", period.INVOICE.KullanilabilirFaturaNumarasiUret(p + "000004"));
            // When a type is given, only rows of that type count as taken, so the service invoice
            // at 000004 does not block a wholesale invoice there.
            Assert.Equal(p + "000004", period.INVOICE.KullanilabilirFaturaNumarasiUret(p + "000004", INVOICE_TRCODE.ToptanSatisFaturasi));
            // A starting number that no row uses comes back unchanged, 000000 included.
            Assert.Equal(p + "000000", period.INVOICE.KullanilabilirFaturaNumarasiUret(p + "000000"));

            period.STFICHE.Ekle(new LG_FFF_PP_STFICHE { FICHENO = p + "000007", TRCODE = STFICHE_TRCODE.ToptanSatisIrsaliyesi, DATE_ = date });
            Assert.Equal(p + "000008", period.STFICHE.KullanilabilirIrsaliyeNumarasiUret(p + "000007", STFICHE_TRCODE.ToptanSatisIrsaliyesi));
            // Despatch numbers work the same way by type: 000007 belongs to a wholesale despatch,
            // so a purchase despatch can still take it.
            Assert.Equal(p + "000007", period.STFICHE.KullanilabilirIrsaliyeNumarasiUret(p + "000007", STFICHE_TRCODE.SatinalmaIrsaliyesi));
        }

        [Theory]
        [InlineData("EFT2026000000001", true)]
        [InlineData("EFT1999000000001", false)]
        [InlineData(null, false)]
        public void E_invoice_number_is_a_prefix_a_year_and_nine_digits(string number, bool valid)
        {
            // The valid number is 16 characters: EFT, the year 2026, then 000000001. The same
            // shape with 1999 fails, and null returns false rather than throwing.
            Assert.Equal(valid, TestDb.Period().INVOICE.EFaturaNumarasiKontrolEt(number));
        }

        [Fact]
        public void FiltreIleBul_selects_by_date_range_and_invoice_type()
        {
            var period = TestDb.Period();
            var p = TestDb.Prefix();
            // A random day after 2100 keeps these dates away from other rows, and Found drops any
            // row not inserted by this test anyway.
            var day = new DateTime(2100, 1, 1).AddDays(new Random().Next(20000));
            var a = Invoice(period, p + "000001", INVOICE_TRCODE.ToptanSatisFaturasi, day);
            var b = Invoice(period, p + "000002", INVOICE_TRCODE.VerilenHizmetFaturasi, day);
            var c = Invoice(period, p + "000003", INVOICE_TRCODE.ToptanSatisFaturasi, day.AddDays(1));
            var d = Invoice(period, p + "000004", INVOICE_TRCODE.ToptanSatisFaturasi, day.AddDays(2));
            var ours = new[] { a, b, c, d }.Select(x => x.LOGICALREF).ToList();

            // Keeps only this test's references and sorts them, so each assert can compare against
            // a fixed order.
            int[] Found(InvoiceFilterModel filter) => period.INVOICE.FiltreIleBul(filter).Select(x => x.LOGICALREF).Where(ours.Contains).OrderBy(x => x).ToArray();

            // EndDate is inclusive: c on day+1 is found, while d on day+2 is not.
            Assert.Equal(new[] { a.LOGICALREF, b.LOGICALREF, c.LOGICALREF }, Found(new InvoiceFilterModel { StartDate = day, EndDate = day.AddDays(1) }));
            Assert.Equal(new[] { a.LOGICALREF, c.LOGICALREF }, Found(new InvoiceFilterModel { StartDate = day, EndDate = day.AddDays(1), TrCodes = { INVOICE_TRCODE.ToptanSatisFaturasi } }));
            // Without an EndDate there is no upper bound, so d on day+2 is returned.
            Assert.Equal(new[] { c.LOGICALREF, d.LOGICALREF }, Found(new InvoiceFilterModel { StartDate = day.AddDays(1), TrCodes = { INVOICE_TRCODE.ToptanSatisFaturasi } }));
            // The row that comes back carries its stored type and GUID, not only its reference.
            var found = period.INVOICE.FiltreIleBul(new InvoiceFilterModel { StartDate = day, EndDate = day }).Single(x => x.LOGICALREF == b.LOGICALREF);
            Assert.Equal(INVOICE_TRCODE.VerilenHizmetFaturasi, found.TRCODE);
            Assert.Equal(b.GUID, found.GUID);
        }

        [Fact]
        public void Guncelle_returns_the_rows_written_and_moves_the_template_forward_only()
        {
            var logo = TestDb.Logo();
            var period = logo.GetFirmContext(1).GetPeriodContext(1);
            var p = TestDb.Prefix();
            var template = TestDb.Template(logo, 3, 2, p + "2026000000005");
            var invoice = Invoice(period, p + "2026000000001", INVOICE_TRCODE.ToptanSatisFaturasi, new DateTime(2026, 12, 1));

            invoice.FICHENO = p + "2026000000004";
            invoice.EINVOICE = INVOICE_EINVOICE.EArsiv;
            // Guncelle returns 1 for the one row written. Since 004 is below the template's 005,
            // LASTASGND stays at 005, while the EArsiv flag is still saved.
            Assert.Equal(1, period.INVOICE.Guncelle(invoice, template.LOGICALREF));
            Assert.Equal(p + "2026000000005", logo.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
            Assert.Equal(INVOICE_EINVOICE.EArsiv, period.INVOICE.ReferansIleBul(invoice.LOGICALREF).EINVOICE);

            invoice.FICHENO = p + "2026000000006";
            // 006 is past 005, so the template moves up to it, and this invoice becomes the latest
            // e-archive invoice.
            Assert.Equal(1, period.INVOICE.Guncelle(invoice, template.LOGICALREF));
            Assert.Equal(p + "2026000000006", logo.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
            Assert.Equal(invoice.LOGICALREF, period.INVOICE.SonEklenenEArsiviAl().LOGICALREF);

            // No row has this reference, so nothing is written: the result is 0, and the template
            // stays at 006 even though 009 is higher.
            invoice.LOGICALREF = int.MaxValue;
            invoice.FICHENO = p + "2026000000009";
            Assert.Equal(0, period.INVOICE.Guncelle(invoice, template.LOGICALREF));
            Assert.Equal(p + "2026000000006", logo.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
        }
    }
}
