/*
 * Exercises CopyInvoiceForm, which lists invoices of a date filter, prepares numbered and redated
 * copies of the selected ones and then writes them to Logo as new invoices. The constructor saves
 * three number templates through Rows.FicheNumbers and adds two invoices of _day: a paper one and
 * an e-invoice of _card. Most tests call Prepare first, which lists, selects every row and
 * confirms. The copies are then read from the form's private _faturalar list, with the paper copy
 * at index 0. Dispose rewrites the settings, so a test that changes one leaves nothing behind.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Forms.CopyInvoice;
using E_DONUSUM.Models;
using Logo.Core.Extensions;
using Logo.Models;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// A paper invoice (stock fiche, a material and a service line, customer line) and an e-invoice
    /// of a customer with a 30-day payment plan, each numbered by a template of its own.
    /// </summary>
    [Collection("Program")]
    public class CopyInvoiceTests : IDisposable
    {
        private readonly DateTime _day = Rows.Day();
        private readonly string _p = Rows.Prefix();
        /// <summary>
        /// A form per test instance, disposed in Dispose.
        /// </summary>
        private readonly CopyInvoiceForm _form = new CopyInvoiceForm();
        private readonly LG_FFF_CLCARD _card = Rows.Card(1, 1);
        private readonly LG_FFF_PP_INVOICE _paper;
        private readonly LG_FFF_PP_INVOICE _eFatura;
        private readonly FicheNumbers _numbers;

        public CopyInvoiceTests()
        {
            // Each template's last number is the matching original's, so the copies get the next
            // one: 000010 becomes 000011, 2026000000005 becomes 2026000000006, and I00007 becomes
            // I00008.
            _numbers = new FicheNumbers
            {
                ToptanSatisFaturasi = Rows.Template(1, 8, _p + "000010").LOGICALREF,
                EFatura = Rows.Template(3, 1, _p + "2026000000005").LOGICALREF,
                ToptanSatisIrsaliyesi = Rows.Template(2, 8, _p + "I00007").LOGICALREF
            };
            Rows.FicheNumbers(_numbers);

            _paper = Rows.Invoice(_day, _p + "000010", Rows.Card(0));
            // Lines of 100 and 50 at 20% give VAT 20 + 10 = 30 and a net of 150 + 30 = 180, which
            // the customer line repeats.
            _paper.TOTALVAT = 30;
            _paper.NETTOTAL = 180;
            _paper.STFICHE = new LG_FFF_PP_STFICHE { TRCODE = STFICHE_TRCODE.ToptanSatisIrsaliyesi, FICHENO = _p + "I00007", DATE_ = _day };
            _paper.STLINES = new List<LG_FFF_PP_STLINE> { Line(STLINE_LINETYPE.Malzeme, 100), Line(STLINE_LINETYPE.SERVICE, 50) };
            _paper.CLFLINE = new LG_FFF_PP_CLFLINE { AMOUNT = 180, DATE_ = _day };
            Rows.Add(_paper);

            _eFatura = Rows.Invoice(_day, _p + "2026000000005", _card, INVOICE_EINVOICE.EFatura);
            _eFatura.ESTATUS = 1;
            // Currency 1 at rate 40 with TRNET 3; the copy's payment line is expected to carry
            // TOTAL 120 (3 × 40) and TRNET 3.
            _eFatura.TRCURR = 1;
            _eFatura.TRRATE = 40;
            _eFatura.TRNET = 3;
            // Sent status on the original; the copies are expected back at ESTATUS 0 and WAITING.
            _eFatura.EINVOICEDET = new LG_FFF_PP_EINVOICEDET { ESTATUS = EINVOICESTATUS.SENT };
            _eFatura.STLINES = new List<LG_FFF_PP_STLINE> { Line(STLINE_LINETYPE.SERVICE, 100) };
            Rows.Add(_eFatura);
        }

        public void Dispose()
        {
            _form.Dispose();
            // Undoes settings a test changed, such as the service-lines-only flag.
            ProgramFixture.WriteSettings();
        }

        /// <summary>
        /// Quantity 1 priced at total, with 20% VAT, so VATAMNT is total / 5: 100 gives 20.
        /// </summary>
        private static LG_FFF_PP_STLINE Line(STLINE_LINETYPE type, double total) =>
            new LG_FFF_PP_STLINE { LINETYPE = type, TRCODE = 8, AMOUNT = 1, PRICE = total, TOTAL = total, VAT = 20, VATAMNT = total / 5, VATMATRAH = total };

        /// <summary>
        /// The form's private list of prepared copies, in listing order.
        /// </summary>
        private List<LG_FFF_PP_INVOICE> Copies => Ui.Field<List<LG_FFF_PP_INVOICE>>(_form, "_faturalar");

        private LG_FFF_PP_INVOICE PaperCopy => Copies[0];

        private LG_FFF_PP_INVOICE ECopy => Copies[1];

        /// <summary>
        /// Runs a form handler, giving its dialogs the answers in order.
        /// </summary>
        private List<string> Click(string handler, params Action<Form>[] answers) => Dialogs.Run(() => Ui.Handler(_form, handler), answers);

        private List<string> Prepare()
        {
            Click("btnFaturalariListele_ItemClick", Rows.Filter(_day));
            Ui.Field<GridView>(_form, "gvFaturalar").SelectAll();
            // Yes confirms preparing the selected invoices.
            return Click("btnFaturalariHazirla_ItemClick", Dialogs.Yes);
        }

        [Fact]
        public void FaturalariListele_FromMainForm_ListsTheInvoicesOfTheFilterWithTheirCustomers()
        {
            List<LG_FFF_PP_INVOICE> listed = null;
            using (var main = new MainForm())
                Dialogs.Run(() => Ui.Handler(main, "btnModulFaturaKopyala_ItemClick"), f =>
                {
                    Ui.Handler(f, "btnFaturalariListele_ItemClick");
                    // The grid's data source is the listed invoices.
                    listed = (List<LG_FFF_PP_INVOICE>)Ui.Field<GridControl>(f, "gcFaturalar").DataSource;
                    f.Close();
                }, Rows.Filter(_day));

            Assert.Equal(new[] { _paper.LOGICALREF, _eFatura.LOGICALREF }, listed.Select(x => x.LOGICALREF));
            // Listed rows carry their CLCARD loaded.
            Assert.Equal(_card.CODE, listed[1].CLCARD.CODE);
        }

        [Fact]
        public void FaturalariHazirla_PreparesNumberedRedatedCopiesWithNewGuids_AndTheirPayment()
        {
            Prepare();

            Assert.Equal(new[] { _p + "000011", _p + "2026000000006" }, Copies.Select(x => x.FICHENO));
            Assert.Equal(_p + "I00008", PaperCopy.STFICHE.FICHENO);
            // The dispatch copy's INVNO follows the copy's new invoice number.
            Assert.Equal(PaperCopy.FICHENO, PaperCopy.STFICHE.INVNO);
            Assert.Equal(2, PaperCopy.STLINES.Count);
            Assert.All(Copies, x => Assert.Equal(DateTime.Today, x.DATE_));
            Assert.NotEqual(_paper.GUID, PaperCopy.GUID);
            // Lines get new GUIDs as well as the header.
            Assert.NotEqual(_paper.STLINES[0].GUID, PaperCopy.STLINES[0].GUID);
            Assert.Equal(0, ECopy.ESTATUS);
            Assert.Equal(EINVOICESTATUS.WAITING, ECopy.EINVOICEDET.ESTATUS);
            // The payment line follows the customer's 30-day plan from today.
            Assert.Equal(DateTime.Today.AddDays(30), ECopy.PAYTRANS.Single().DATE_);
            Assert.Equal((120.0, 3.0), (ECopy.PAYTRANS[0].TOTAL, ECopy.PAYTRANS[0].TRNET));
            // The original invoice in the database keeps its number.
            Assert.Equal(_p + "000010", Rows.Read(_paper.LOGICALREF).FICHENO);
        }

        [Fact]
        public void FaturalariHazirla_WarnsOfAMissingInvoice_BeforeTheCopiesCanBeSaved()
        {
            Click("btnFaturalariListele_ItemClick", Rows.Filter(_day));
            Ui.Field<GridView>(_form, "gvFaturalar").SelectAll();
            // Deleted after listing, so preparing cannot load it again.
            Db.Run("LOGO", "DELETE FROM LG_001_01_INVOICE WHERE LOGICALREF = @p0", _paper.LOGICALREF);
            bool? saveEnabled = null;

            var seen = Click("btnFaturalariHazirla_ItemClick", Dialogs.Yes, f =>
            {
                // Read while the warning is still open, before it is closed.
                saveEnabled = Ui.Field<BarItem>(_form, "btnLogoyaAktar").Enabled;
                f.Close();
            });

            Assert.EndsWith("1 adet fatura bulunamadı", seen[1]);
            Assert.False(saveEnabled);
            Assert.True(Ui.Field<BarItem>(_form, "btnLogoyaAktar").Enabled);
            // Only the e-invoice is copied.
            Assert.Equal(_eFatura.LOGICALREF, Copies.Single().LOGICALREF);
        }

        [Fact]
        public void FaturalariHazirla_WithoutSavedTemplates_OpensSettings_AndNumbersAfterTheLastInvoices()
        {
            // Without saved templates, preparing warns, opens SettingsForm and still numbers after
            // the last invoices.
            Rows.NoFicheNumbers();

            var seen = Prepare();

            Assert.EndsWith("Fiş şablonları kaydı bulunamadı. Lütfen ayarlardan ilgili fiş şablonlarını seçiniz.", seen[1]);
            Assert.StartsWith("SettingsForm", seen[2]);
            Assert.Equal(new[] { _p + "000011", _p + "2026000000006" }, Copies.Select(x => x.FICHENO));
            Assert.Equal(_p + "I00008", PaperCopy.STFICHE.FICHENO);
        }

        [Fact]
        public void FaturalariHazirla_ServiceLinesOnly_DropsStockFicheAndMaterialLines_AndRecountsTotals()
        {
            // The option is stored through SettingsService; Dispose resets it.
            new SettingsService().FaturaKopyalamaSadeceHizmetSatirlari = true;

            Prepare();

            Assert.Null(PaperCopy.STFICHE);
            Assert.Equal(STLINE_LINETYPE.SERVICE, PaperCopy.STLINES.Single().LINETYPE);
            // The surviving service line is renumbered from 1.
            Assert.Equal(1, PaperCopy.STLINES[0].INVOICELNNO);
            Assert.Equal(10, PaperCopy.TOTALVAT);
            Assert.Equal(60, PaperCopy.NETTOTAL);
            Assert.Equal(60, PaperCopy.CLFLINE.AMOUNT);
        }

        [Fact]
        public void FaturaNumarasiDegistir_RenumbersTheCopies_AndRefusesAMissingNumber()
        {
            Prepare();
            string prefilled = null;

            var seen = Click("btnFaturaNumarasiDegistir_ItemClick", f =>
            {
                // The dialog opens prefilled with the current numbers.
                prefilled = Ui.Field<TextEdit>(f, "teFaturaNumarasiEFatura").Text;
                Ui.Field<TextEdit>(f, "teFaturaNumarasiKagit").Text = "";
                // Setting DialogResult ends the modal dialog as if OK had been pressed.
                f.DialogResult = DialogResult.OK;
            });
            Assert.EndsWith("Kağıt fatura numerası girmediğiniz için işlem iptal edildi.", seen[1]);
            Assert.Equal(_eFatura.FICHENO, prefilled);
            // Cancelling leaves the copies' numbers as they were.
            Assert.Equal(_p + "000011", PaperCopy.FICHENO);

            Click("btnFaturaNumarasiDegistir_ItemClick", f =>
            {
                Ui.Field<TextEdit>(f, "teFaturaNumarasiEFatura").Text = _p + "2026000000100";
                Ui.Field<TextEdit>(f, "teFaturaNumarasiKagit").Text = _p + "000100";
                f.DialogResult = DialogResult.OK;
            });
            Assert.Equal(new[] { _p + "000100", _p + "2026000000100" }, Copies.Select(x => x.FICHENO));
        }

        [Fact]
        public void FaturaTarihiniDegistir_DatesTheCopiesAndWhatHangsOnThem()
        {
            Prepare();
            var date = new DateTime(2026, 12, 24, 10, 30, 0);
            // The form has to be shown so the bar item's picker control exists and gets laid out.
            _form.Show();
            // The picker sits in the bar edit item's private editors list.
            var picker = (DateTimePicker)Ui.Field<List<Control>>(Ui.Field<BarEditItem>(_form, "beiFaturaTarihi"), "editors").Single();
            Application.DoEvents();
            Assert.Equal(125, picker.Width);
            picker.Value = date;

            Click("btnFaturaTarihiniDegistir_ItemClick", Dialogs.Yes);

            Assert.All(Copies, x => Assert.Equal(date.Date, x.DATE_));
            // Time of day is stored in Logo's integer encoding.
            Assert.All(Copies, x => Assert.Equal(date.TimeOfDay.ToLogoInt32(), x.TIME_));
            Assert.Equal(date.Date, PaperCopy.STFICHE.DATE_);
            Assert.All(PaperCopy.STLINES, x => Assert.Equal(date.Date, x.DATE_));
            Assert.Equal(date.Date, PaperCopy.CLFLINE.DATE_);
            // The payment date moves with the new date, still 30 days on.
            Assert.Equal(date.Date.AddDays(30), ECopy.PAYTRANS.Single().DATE_);
        }

        [Fact]
        public void FaturaAciklamasiGir_SplitsTheTextIntoTheFourDescriptions()
        {
            Prepare();
            // 104 characters, expected as 50, 50 and 4 characters, with the fourth description
            // empty.
            var text = new string('A', 50) + new string('B', 50) + "CCCC";

            var seen = Click("btnFaturaAciklamasiGir_ItemClick", f =>
            {
                Ui.Field<TextEdit>(f, "teInvoiceInfo").Text = text;
                f.DialogResult = DialogResult.OK;
            });

            // The overwrite warning comes before the input dialog.
            Assert.Contains("Dikkat: Bu işlem mevcut fatura açıklamalarının kaybolmasına neden olur.", seen[0]);
            Assert.All(Copies, x => Assert.Equal(new[] { new string('A', 50), new string('B', 50), "CCCC", "" }, new[] { x.GENEXP1, x.GENEXP2, x.GENEXP3, x.GENEXP4 }));
        }

        [Fact]
        public void LogoyaAktar_InsertsEachCopyAsANewInvoice_AndMovesTheTemplates()
        {
            Prepare();

            var seen = Click("btnLogoyaAktar_ItemClick", Dialogs.Yes);

            Assert.Contains("2 adet fatura kopyalanacaktır.", seen[0]);
            Assert.EndsWith("İşlem tamamlandı", seen[1]);
            // After saving, the copy's LOGICALREF is its new database reference.
            var copy = Program.PeriodServiceContext.Invoice.FaturaBul(PaperCopy.LOGICALREF, true, true, true, true, true, true, true);
            Assert.NotEqual(_paper.LOGICALREF, copy.LOGICALREF);
            Assert.Equal(_p + "000011", copy.FICHENO);
            Assert.Equal(2, copy.STLINES.Count);
            Assert.Equal(_p + "I00008", copy.STFICHE.FICHENO);
            Assert.Equal(180, copy.CLFLINE.AMOUNT);
            var eCopy = Program.PeriodServiceContext.Invoice.FaturaBul(ECopy.LOGICALREF, true, true, true, true, true, true, true);
            Assert.Equal(_p + "2026000000006", eCopy.FICHENO);
            Assert.Equal(EINVOICESTATUS.WAITING, eCopy.EINVOICEDET.ESTATUS);
            Assert.Equal(DateTime.Today.AddDays(30), eCopy.PAYTRANS.Single().DATE_);
            var ldocnum = Program.LogoContext.LDOCNUM;
            // Each template's LASTASGND moves to the number its copy used.
            Assert.Equal(new[] { _p + "000011", _p + "2026000000006", _p + "I00008" },
                new[] { _numbers.ToptanSatisFaturasi, _numbers.EFatura, _numbers.ToptanSatisIrsaliyesi }.Select(x => ldocnum.ReferansIleBul(x).LASTASGND));
        }

        [Fact]
        public void LogoyaAktar_ListsAFailedCopyInErrorForm_AndCountsIt()
        {
            Prepare();
            // Pointing EFatura at a reference with no template after Prepare leaves the paper copy
            // saving and the e-invoice copy failing.
            _numbers.EFatura = 999999;
            Rows.FicheNumbers(_numbers);

            var seen = Click("btnLogoyaAktar_ItemClick", Dialogs.Yes);

            Assert.EndsWith("1/2 adet fatura kaydedilemedi", seen[1]);
            // The error form stays open with the failures; using disposes it.
            using (var errors = Application.OpenForms.OfType<ErrorForm>().Single())
                Assert.Contains($"'{_p}2026000000006' numaralı fatura kaydedilemedi! Hata: 999999 referanslı fiş numara şablonu bulunamadı", Ui.Field<MemoEdit>(errors, "meErrors").Text);
            // The paper copy was still saved.
            Assert.Equal(_p + "000011", Rows.Read(PaperCopy.LOGICALREF).FICHENO);
        }
    }
}
