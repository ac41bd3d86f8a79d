/*
 * Drives MainForm's invoice list end to end through its private handlers, against the Logo tables
 * reached through Program's contexts. The static Rows helpers make each test's cards, invoices and
 * number templates. Their invoices sit on a day no other invoice has and use a three-letter prefix
 * no used number starts with, so tests sharing the database see only their own rows. Each test
 * lists that day through the filter dialog and selects grid rows. It then runs a ribbon handler
 * while Dialogs.Run answers the dialogs it opens, in order, and returns what each one showed.
 * Assertions read either the grid's in-memory list or rows read back from the database.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Models;
using Logo.Models;
using Logo.Models.Filter;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// The tests' own Logo rows: cards, invoices on a day that no other test lists, numbers under a
    /// prefix of their own, number templates; and the invoice filter answered for that day.
    /// </summary>
    static class Rows
    {
        /// <summary>
        /// Shared by Day and Prefix, which both lock on it because Random is not safe to call from
        /// several threads at once.
        /// </summary>
        private static readonly Random Random = new Random();

        /// <summary>A random day that no invoice has yet.</summary>
        public static DateTime Day()
        {
            // Next(20000) gives 0 to 19999 days after 1 January 2030, and the loop draws again
            // while the filter for that single day finds any invoice. A draw of 10, for example,
            // gives 11 January 2030, which is kept only if nothing is dated then.
            DateTime day;
            lock (Random)
                do day = new DateTime(2030, 1, 1).AddDays(Random.Next(20000));
                while (Program.PeriodContext.INVOICE.FiltreIleBul(new InvoiceFilterModel { StartDate = day, EndDate = day }).Count > 0);
            return day;
        }

        /// <summary>Three random capitals that no invoice number used by the tests starts with yet.</summary>
        public static string Prefix()
        {
            // Builds three letters from 'A' plus Next(26), so A to Z each, and redraws while
            // KullanilabilirFaturaNumarasiUret returns something other than any prefixed number it
            // is given. Three letters plus a thirteen-digit suffix give the sixteen characters the
            // parameter forms ask for, e.g. "QRZ" + "2026000000001".
            string prefix;
            lock (Random)
                do prefix = new string(Enumerable.Range(0, 3).Select(_ => (char)('A' + Random.Next(26))).ToArray());
                while (new[] { "2026000000001", "2026000000006", "000011" }.Any(x => Program.PeriodContext.INVOICE.KullanilabilirFaturaNumarasiUret(prefix + x) != prefix + x));
            return prefix;
        }

        /// <summary>
        /// Inserts the card at once. Its code is "T." plus the first eight hex digits of a new
        /// GUID, so each call gets a fresh code. Tests pass 0 for customers the grid shows as
        /// E-Arşiv and 1 for E-Fatura.
        /// </summary>
        public static LG_FFF_CLCARD Card(short acceptEInv, int paymentRef = 0)
        {
            var card = new LG_FFF_CLCARD { CODE = "T." + Guid.NewGuid().ToString("N").Substring(0, 8), DEFINITION_ = "TEST CARİ", ACCEPTEINV = acceptEInv, PAYMENTREF = paymentRef };
            Program.FirmContext.CLCARD.Ekle(card);
            return card;
        }

        /// <summary>
        /// Only builds the invoice in memory, so a test can still change it before Add. A null card
        /// leaves CLIENTREF 0, which is the cardless case. Amounts are fixed at 100 net plus 20
        /// VAT, 120 in total.
        /// </summary>
        public static LG_FFF_PP_INVOICE Invoice(DateTime day, string ficheNo, LG_FFF_CLCARD card, INVOICE_EINVOICE einvoice = INVOICE_EINVOICE.KagitFatura, INVOICE_TRCODE trcode = INVOICE_TRCODE.ToptanSatisFaturasi)
        {
            return new LG_FFF_PP_INVOICE
            {
                TRCODE = trcode, FICHENO = ficheNo, DOCODE = "", DATE_ = day, DOCDATE = day, CLIENTREF = card?.LOGICALREF ?? 0, EINVOICE = einvoice,
                GUID = Guid.NewGuid().ToString().ToUpper(), TOTALVAT = 20, TOTALDISCOUNTED = 100, GROSSTOTAL = 100, NETTOTAL = 120, TRNET = 120, REPORTRATE = 1, REPORTNET = 120
            };
        }

        /// <summary>
        /// Saves through the period service and returns the same object; tests then read its
        /// LOGICALREF, and those of attached details or fiches, from it.
        /// </summary>
        public static LG_FFF_PP_INVOICE Add(LG_FFF_PP_INVOICE invoice)
        {
            Program.PeriodServiceContext.Invoice.Ekle(invoice, null, null);
            return invoice;
        }

        /// <summary>
        /// A firm-1 template valid from 2020 to 2099 whose first and last assigned numbers are both
        /// lastAssigned.
        /// </summary>
        public static L_LDOCNUM Template(short docTyp, short docIden, string lastAssigned)
        {
            var template = new L_LDOCNUM { FIRMNR = 1, DOCTYP = docTyp, DOCIDEN = docIden, FIRSTNUM = lastAssigned, LASTASGND = lastAssigned, EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            Program.LogoContext.LDOCNUM.Ekle(template);
            return template;
        }

        /// <summary>
        /// Writes a new Settings that carries just these fiche numbers.
        /// </summary>
        public static void FicheNumbers(FicheNumbers numbers) => new SettingsService().Write(new Settings { FicheNumbers = numbers });

        /// <summary>
        /// Deleting the file makes the program act as if no fiche templates had been saved; the
        /// export then warns about it first.
        /// </summary>
        public static void NoFicheNumbers() => File.Delete(new SettingsService().FICHE_NUMBERS_FILE_PATH);

        /// <summary>Answers InvoiceFilterForm: the given day, the types it shows.</summary>
        public static Action<Form> Filter(DateTime day) => f =>
        {
            Ui.Field<DateEdit>(f, "deStartDate").EditValue = day;
            Ui.Field<DateEdit>(f, "deEndDate").EditValue = day;
            Ui.Handler(f, "btnOk_Click");
        };

        /// <summary>
        /// Reading the stored row lets a test tell what reached the database apart from what was
        /// changed only in the grid's list.
        /// </summary>
        public static LG_FFF_PP_INVOICE Read(int logicalRef) => Program.PeriodContext.INVOICE.ReferansIleBul(logicalRef);
    }

    /// <summary>
    /// Tests in one xUnit collection never run in parallel, and these all share Program's static
    /// contexts and settings files.
    /// </summary>
    [Collection("Program")]
    public class MainFormTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets a fresh form, a fresh empty
        /// day and a fresh prefix.
        /// </summary>
        private readonly MainForm _form = new MainForm();
        private readonly DateTime _day = Rows.Day();
        private readonly string _p = Rows.Prefix();

        /// <summary>
        /// Several tests change saved settings or fiche-number files, so the fixture settings are
        /// written again after each one.
        /// </summary>
        public void Dispose()
        {
            _form.Dispose();
            ProgramFixture.WriteSettings();
        }

        private GridView View => Ui.Field<GridView>(_form, "gridViewFaturalar");

        /// <summary>
        /// Casts the grid's DataSource, so this is the very list the handlers change, including
        /// edits never written to the database.
        /// </summary>
        private List<LG_FFF_PP_INVOICE> Listed => (List<LG_FFF_PP_INVOICE>)Ui.Field<GridControl>(_form, "gridControlFaturalar").DataSource;

        /// <summary>
        /// The returned list starts with the filter dialog itself, which is why assertions skip its
        /// first entry.
        /// </summary>
        private List<string> Listele() => Dialogs.Run(() => Ui.Handler(_form, "btnFaturalariListele_ItemClick"), Rows.Filter(_day));

        private List<string> Click(string handler, params Action<Form>[] answers) => Dialogs.Run(() => Ui.Handler(_form, handler), answers);

        /// <summary>
        /// The answer for the e-archive or e-invoice parameter form. radio names the group whose
        /// index is set, and number turns the start number on. The ceIrsaliyeYerineGecer box is
        /// always ticked, which shows up later as INSTEADOFDESP 1.
        /// </summary>
        private static Action<Form> Parameters(string radio, int index, bool number, string start) => f =>
        {
            Ui.Field<RadioGroup>(f, radio).SelectedIndex = index;
            Ui.Field<CheckEdit>(f, "ceFisBaslangicNo").Checked = number;
            Ui.Field<TextEdit>(f, "teFisBaslangicNo").Text = start;
            Ui.Field<CheckEdit>(f, "ceIrsaliyeYerineGecer").Checked = true;
            Ui.Handler(f, "btnOk_Click");
        };

        [Fact]
        public void Listele_ShowsSalesInvoicesWithCustomers_LeavesOutCancelledAndCardless_SentOnesCannotBeSelected()
        {
            // Five invoices on the test's day: a paper one of an e-archive customer, an e-invoice
            // already SENT, a cancelled one, one without a card, and a purchase invoice.
            var eArsiv = Rows.Card(0);
            var eFatura = Rows.Card(1);
            var paper = Rows.Invoice(_day, _p + "1", eArsiv);
            paper.DOCODE = "BELGE-" + _p;
            Rows.Add(paper);
            var sent = Rows.Invoice(_day, _p + "2", eFatura, INVOICE_EINVOICE.EFatura);
            sent.ESTATUS = 1;
            sent.EINVOICEDET = new LG_FFF_PP_EINVOICEDET { ESTATUS = EINVOICESTATUS.SENT };
            Rows.Add(sent);
            var cancelled = Rows.Invoice(_day, _p + "3", eArsiv);
            cancelled.CANCELLED = 1;
            Rows.Add(cancelled);
            Rows.Add(Rows.Invoice(_day, _p + "4", null));
            // The purchase invoice is counted in none of the messages, so the filter's types drop
            // it before cancelled and cardless rows are counted.
            Rows.Add(Rows.Invoice(_day, _p + "5", eArsiv, trcode: INVOICE_TRCODE.SatinalmaFaturasi));

            var seen = Listele();

            // Each entry is split on '|', and its third field is the message text.
            Assert.Equal(new[] { "1 adet iptal edilen fatura listelenmedi", "1 adet fatura carisi olmadığı için listelenmedi", "2 adet fatura listelendi" }, seen.Skip(1).Select(x => x.Split('|')[2]));
            Assert.Equal(new[] { paper.LOGICALREF, sent.LOGICALREF }, Listed.Select(x => x.LOGICALREF));
            Assert.Equal(eFatura.CODE, Listed[1].CLCARD.CODE);
            Assert.Equal(sent.EINVOICEDET.LOGICALREF, Listed[1].EINVOICEDET.LOGICALREF);
            var column = Ui.Field<GridColumn>(_form, "clmCariMukellefiyet");
            // Row 0 is a paper invoice yet shows E-Arşiv, so this column follows the card's
            // ACCEPTEINV rather than the invoice's EINVOICE.
            Assert.Equal(new[] { "E-Arşiv", "E-Fatura" }, new[] { 0, 1 }.Select(h => View.GetRowCellDisplayText(h, column)));
            Assert.Equal(paper.DOCODE, View.GetRowCellDisplayText(0, Ui.Field<GridColumn>(_form, "clmBelgeNo")));

            // SelectAll over two rows leaves only row 0 selected, because the sent invoice's row
            // refuses selection.
            View.SelectAll();
            Assert.Equal(new[] { 0 }, View.GetSelectedRows());
        }

        [Fact]
        public void YeniGuidUret_GivesSelectedInvoicesNewUpperCaseGuids_InMemory()
        {
            var card = Rows.Card(0);
            var a = Rows.Add(Rows.Invoice(_day, _p + "1", card));
            Rows.Add(Rows.Invoice(_day, _p + "2", card));
            Listele();

            // Nothing is selected yet, so the handler only warns, in a single message.
            Assert.Equal("GUID üretilecek faturaları seçmelisiniz", Click("btnYeniGUIDUret_ItemClick").Single().Split('|')[2]);

            View.SelectRow(0);
            // Dialogs.Yes answers the confirmation, and seen[1] is the result message.
            var seen = Click("btnYeniGUIDUret_ItemClick", Dialogs.Yes);

            Assert.EndsWith("1 adet faturanın GUID değeri yeniden üretildi", seen[1]);
            Assert.NotEqual(a.GUID, Listed[0].GUID);
            Assert.Equal(Listed[0].GUID.ToUpperInvariant(), Listed[0].GUID);
            Assert.True(Guid.TryParse(Listed[0].GUID, out _));
            // The stored row keeps the old GUID, because only the listed object changed.
            Assert.Equal(a.GUID, Rows.Read(a.LOGICALREF).GUID);
        }

        [Fact]
        public void EArsivStatuGuncelle_MakesPaperInvoicesOfEArchiveCustomersEArchive_RenumberedFromTheStart()
        {
            // Both invoices get selected, but only the one whose customer card has 0 is expected
            // to change.
            var paper = Rows.Add(Rows.Invoice(_day, _p + "1", Rows.Card(0)));
            var other = Rows.Add(Rows.Invoice(_day, _p + "2", Rows.Card(1)));
            Listele();
            View.SelectAll();

            // The answers, in order: confirm the conversion, pick index 1 of rgGonderimSekli with
            // a start number, then accept the warning that renumbered invoices get today's date.
            var seen = Click("btnEArsivStatuGuncelle_ItemClick", Dialogs.Yes, Parameters("rgGonderimSekli", 1, true, _p + "2026000000001"), Dialogs.Yes);

            Assert.Contains("Seçili 2 adet fatura içerisinde 1 adet kağıt fatura e-arşiv mükellefine aittir.", seen[0]);
            Assert.Contains("Fiş numarası etkilenen faturaların fatura tarihi şuanki tarihe güncellenecektir!", seen[2]);
            Assert.EndsWith("1 adet fatura için işlem tamamlandı", seen[3]);
            var fatura = Listed.Single(x => x.LOGICALREF == paper.LOGICALREF);
            Assert.Equal(INVOICE_EINVOICE.EArsiv, fatura.EINVOICE);
            Assert.Equal(INVOICE_PROFILEID.EARSIVFATURA, fatura.PROFILEID);
            // The start number becomes the single converted invoice's fiche number, and its date
            // moves to today as the warning said.
            Assert.Equal(_p + "2026000000001", fatura.FICHENO);
            Assert.Equal(DateTime.Today, fatura.DATE_);
            Assert.Equal(paper.LOGICALREF, fatura.EARCHIVEDET.INVOICEREF);
            // Index 1 of rgGonderimSekli ends as Elektronik; index 0, used in the export test,
            // ends as Kagit.
            Assert.Equal(EARCHIVEDET_SENDMOD.Elektronik, fatura.EARCHIVEDET.SENDMOD);
            Assert.Equal(1, fatura.EARCHIVEDET.INSTEADOFDESP);
            Assert.Equal(INVOICE_EINVOICE.KagitFatura, Listed.Single(x => x.LOGICALREF == other.LOGICALREF).EINVOICE);
            // The chosen options are also kept in Properties.Settings.Default.
            Assert.Equal(1, Properties.Settings.Default.EArsivTur);
            Assert.True(Properties.Settings.Default.EArsivFisNoAta && Properties.Settings.Default.EArsivIrsaliyeYerineGecer);
        }

        [Fact]
        public void EFaturaStatuGuncelle_MakesPaperInvoicesOfEInvoiceCustomersEInvoice_ThenFindsNoneLeft()
        {
            var paper = Rows.Invoice(_day, _p + "1", Rows.Card(1));
            // The linked despatch fiche lets the test check that its reference lands in
            // EINVOICEDET.STFREF.
            paper.STFICHE = new LG_FFF_PP_STFICHE { TRCODE = STFICHE_TRCODE.ToptanSatisIrsaliyesi, FICHENO = _p + "I1", DATE_ = _day };
            Rows.Add(paper);
            Rows.Add(Rows.Invoice(_day, _p + "2", Rows.Card(0)));
            Listele();
            View.SelectRow(0);

            // Index 1 of rgEFaturaSenaryo with no start number is used, so the fiche number stays
            // as it was.
            var seen = Click("btnEFaturaStatuGuncelle_ItemClick", Parameters("rgEFaturaSenaryo", 1, false, ""));

            Assert.EndsWith("1 adet fatura için işlem tamamlandı", seen.Last());
            var fatura = Listed[0];
            Assert.Equal(paper.LOGICALREF, fatura.LOGICALREF);
            Assert.Equal(_p + "1", fatura.FICHENO);
            Assert.Equal(INVOICE_EINVOICE.EFatura, fatura.EINVOICE);
            Assert.Equal(INVOICE_PROFILEID.TICARIFATURA, fatura.PROFILEID);
            Assert.Equal(INVOICE_PROFILEID.TICARIFATURA, fatura.EINVOICEDET.PROFILEID);
            Assert.Equal(1, fatura.INSTEADOFDESP);
            Assert.Equal(paper.STFICHE.LOGICALREF, fatura.EINVOICEDET.STFREF);
            Assert.Equal(1, Properties.Settings.Default.EFaturaTur);

            // No paper invoice of an e-invoice customer remains among the selected, so the handler
            // stops with one message.
            View.SelectAll();
            seen = Click("btnEFaturaStatuGuncelle_ItemClick");
            Assert.EndsWith("Seçili faturalar arasında herhangi bir e-fatura mükellefine ait fatura bulunmamaktadır", seen.Single());
        }

        [Fact]
        public void ParameterForms_RefuseAMissingShortOrMalformedStartNumber_AndStayOpenWhenTheDateWarningIsDeclined()
        {
            // Both parameter forms are run through the same start-number sequence.
            foreach (var form in new Form[] { new EArchiveParameterForm(), new EInvoiceParameterForm() })
            {
                DialogResult result = DialogResult.None;
                var seen = Dialogs.Run(() => form.ShowDialog(), f =>
                {
                    Ui.Field<CheckEdit>(f, "ceFisBaslangicNo").Checked = true;
                    // The starts tried are a blank, four characters, sixteen characters with a
                    // letter where a digit belongs, and a valid one. The first three each raise an
                    // error closed by Dialogs.Close, and the valid one raises the date warning
                    // answered by Dialogs.No.
                    foreach (var start in new[] { " ", _p + "1", _p + "X026000000001", _p + "2026000000001" })
                    {
                        Ui.Field<TextEdit>(f, "teFisBaslangicNo").Text = start;
                        Ui.Handler(f, "btnOk_Click");
                    }
                    result = f.DialogResult;
                    f.Close();
                }, Dialogs.Close, Dialogs.Close, Dialogs.Close, Dialogs.No);

                Assert.Equal(new[] { "Fiş başangıç numarası gereklidir", "Fiş başlangıç numarası 16 karakter olmalıdır", "E-Fatura numarası doğru formatta olmalıdır" }, seen.Skip(1).Take(3).Select(x => x.Split('|')[2]));
                Assert.StartsWith("Fiş numarası etkilenen faturaların fatura tarihi", seen[4].Split('|')[2]);
                // Declining the warning leaves the form without an OK result, so the answer has to
                // close it.
                Assert.NotEqual(DialogResult.OK, result);
                form.Dispose();
            }
        }

        [Fact]
        public void LogoyaAktar_WritesChangedInvoicesAndNewDetails_AndMovesTheTemplate()
        {
            // The template's last number is one below the invoice's own number, and the
            // fiche-number file points the e-archive kind at it.
            var template = Rows.Template(3, 2, _p + "2026000000000");
            Rows.FicheNumbers(new FicheNumbers { EArsiv = template.LOGICALREF });
            var paper = Rows.Add(Rows.Invoice(_day, _p + "2026000000001", Rows.Card(0)));
            Listele();
            View.SelectAll();
            // A new GUID and an e-archive status with index 0 and no renumbering are made only in
            // memory; the export is what should write them.
            Click("btnYeniGUIDUret_ItemClick", Dialogs.Yes);
            Click("btnEArsivStatuGuncelle_ItemClick", Parameters("rgGonderimSekli", 0, false, ""));
            var guid = Listed[0].GUID;

            var seen = Click("btnLogoyaAktar_ItemClick", Dialogs.Yes);

            Assert.Contains("0 adet e-fatura ve 1 adet e-arşiv faturası seçili.", seen[0]);
            Assert.EndsWith("İşlem tamamlandı", seen.Last());
            var read = Rows.Read(paper.LOGICALREF);
            Assert.Equal(INVOICE_EINVOICE.EArsiv, read.EINVOICE);
            Assert.Equal(guid, read.GUID);
            var detail = Program.PeriodContext.EARCHIVEDET.FaturaReferansiIleBul(paper.LOGICALREF);
            Assert.Equal(EARCHIVEDET_SENDMOD.Kagit, detail.SENDMOD);
            // LASTASGND moves from ...000 to ...001, the exported invoice's number.
            Assert.Equal(_p + "2026000000001", Program.LogoContext.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
        }

        [Fact]
        public void LogoyaAktar_StopsOnDuplicateOrBadNumbers_AndListsInvoicesWithoutDetails()
        {
            // Without the fiche-number file the export first warns that no templates were saved;
            // answering No lets it go on to the number checks.
            Rows.NoFicheNumbers();
            // Three rows: an e-invoice without EINVOICEDET, an e-archive with an empty
            // EARCHIVEDET, and a paper invoice. The last two share the number BAD1.
            var noDetail = Rows.Add(Rows.Invoice(_day, _p + "2026000000001", Rows.Card(1), INVOICE_EINVOICE.EFatura));
            var eArsiv = Rows.Invoice(_day, "BAD1", Rows.Card(0), INVOICE_EINVOICE.EArsiv);
            eArsiv.EARCHIVEDET = new LG_FFF_PP_EARCHIVEDET();
            Rows.Add(eArsiv);
            var paper = Rows.Add(Rows.Invoice(_day, "BAD1", Rows.Card(0)));
            Listele();

            Assert.EndsWith("Fatura seçmelisiniz", Click("btnLogoyaAktar_ItemClick").Single());
            View.SelectAll();
            var seen = Click("btnLogoyaAktar_ItemClick", Dialogs.No);
            Assert.StartsWith("MessageBoxForm|Dikkat|Fiş şablon ayarları kaydedilmedi", seen[0]);
            Assert.EndsWith("Tüm liste içinde birden fazla aynı fiş numaralı fatura bulunmaktadır. İşlem yapılamaz.", seen[1]);

            // Only the listed object is edited, since that is what the export reads. With the
            // duplicate gone, the e-archive's BAD1 fails the number check, while the paper
            // invoice's BAD2 is not checked this way.
            Listed.Single(x => x.LOGICALREF == paper.LOGICALREF).FICHENO = "BAD2";
            seen = Click("btnLogoyaAktar_ItemClick", Dialogs.No);
            Assert.EndsWith($"[{eArsiv.LOGICALREF}] 'BAD1' numaralı fatura e-fatura/e-arşiv için uygun fiş numarasına sahip değil", seen[1]);

            // With a valid number in place the checks pass, and Yes confirms. seen[2] then lists
            // the invoices lacking a detail row and leaves out the e-archive, which has one.
            Listed.Single(x => x.LOGICALREF == eArsiv.LOGICALREF).FICHENO = _p + "2026000000002";
            seen = Click("btnLogoyaAktar_ItemClick", Dialogs.No, Dialogs.Yes);
            Assert.StartsWith("InfoForm", seen[2]);
            Assert.Contains($"[{noDetail.LOGICALREF}] '{_p}2026000000001' numaralı faturanın detay bilgileri bulunmuyor.", seen[2]);
            Assert.Contains($"[{paper.LOGICALREF}] 'BAD2' numaralı faturanın detay bilgileri bulunmuyor.", seen[2]);
            Assert.DoesNotContain($"[{eArsiv.LOGICALREF}]", seen[2]);
            // The corrected number is stored, so the export wrote the listed object's fields.
            Assert.Equal(_p + "2026000000002", Rows.Read(eArsiv.LOGICALREF).FICHENO);
        }

        [Fact]
        public void Ayarlar_ShowsTheFirmsTemplates_SavesFicheNumbersAndParameters_AndReadsThemBack()
        {
            Rows.NoFicheNumbers();
            // A template with DOCIDEN 1, which the answer sets as the e-invoice template through
            // the form's Settings object.
            var mine = Rows.Template(3, 1, _p + "2026000000000");
            Settings shown = null;
            var seen = Click("btnAyarlar_ItemClick", f =>
            {
                shown = Ui.Field<Settings>(f, "_settings");
                shown.FicheNumbers.EFatura = mine.LOGICALREF;
                var modul = Ui.Field<ImageComboBoxEdit>(f, "cbVarsayilanModul");
                modul.SelectedItem = modul.Properties.Items.Cast<ImageComboBoxItem>().Single(x => (Modul)x.Value == Modul.FaturaKopyalama);
                Ui.Field<CheckEdit>(f, "ceFaturaKopyalamaSadeceHizmetSatirlari").Checked = true;
                Ui.Handler(f, "btnOk_Click");
                f.Close();
            });

            Assert.EndsWith("Ayarlar kaydedildi", seen[1]);
            // The form's e-archive default is expected to be a template with DOCIDEN 2, and its
            // wholesale-invoice default one whose DOCIDEN equals that TRCODE.
            var templates = Program.LogoContext.LDOCNUM.EFaturaEArsivSablonlariniBul(1).Concat(Program.LogoContext.LDOCNUM.FaturaSablonlariniBul(1)).ToList();
            Assert.Equal(2, templates.Single(x => x.LOGICALREF == shown.FicheNumbers.EArsiv).DOCIDEN);
            Assert.Equal((short)INVOICE_TRCODE.ToptanSatisFaturasi, templates.Single(x => x.LOGICALREF == shown.FicheNumbers.ToptanSatisFaturasi).DOCIDEN);
            var service = new SettingsService();
            Assert.Contains("EFatura=" + mine.LOGICALREF, File.ReadAllLines(service.FICHE_NUMBERS_FILE_PATH));
            Assert.True(service.FaturaKopyalamaSadeceHizmetSatirlari);
            Assert.Equal(Modul.FaturaKopyalama, service.VarsayilanModul);

            // A second opening reads the saved reference back from the file.
            Settings again = null;
            Click("btnAyarlar_ItemClick", f => { again = Ui.Field<Settings>(f, "_settings"); f.Close(); });
            Assert.Equal(mine.LOGICALREF, again.FicheNumbers.EFatura);
            Assert.Equal(shown.FicheNumbers.ToptanSatisIrsaliyesi, again.FicheNumbers.ToptanSatisIrsaliyesi);

            // A stored default module of 9 reads back as Modul.Hicbiri once the form has saved
            // again.
            Utils.Ini.Write("SOLRETOR", "VarsayilanModul", "9", Path.Combine(ProgramFixture.Dir, "settings.ini"));
            seen = Click("btnAyarlar_ItemClick", f => { Ui.Handler(f, "btnOk_Click"); f.Close(); });
            Assert.EndsWith("Ayarlar kaydedildi", seen[1]);
            Assert.Equal(Modul.Hicbiri, service.VarsayilanModul);
        }

        [Fact]
        public void InvoiceFilter_KeepsTheLastChoicePerProfile()
        {
            // Listele saves the main profile's choice with this test's day, and the form loaded
            // with profile 2 is answered with the next day.
            Listele();
            var copy = new InvoiceFilterForm();
            copy.LoadSettings(2);
            Dialogs.Run(() => copy.ShowDialog(), Rows.Filter(_day.AddDays(1)));

            // A new form without LoadSettings shows the main profile's day, and loading profile 2
            // switches it to the next day, so neither profile overwrote the other.
            var main = new InvoiceFilterForm();
            Assert.Equal(_day, Ui.Field<DateEdit>(main, "deStartDate").EditValue);
            main.LoadSettings(2);
            Assert.Equal(_day.AddDays(1), Ui.Field<DateEdit>(main, "deEndDate").EditValue);
        }
    }
}
