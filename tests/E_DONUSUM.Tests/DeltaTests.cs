/*
 * Exercises the Delta dispatch list end to end. Each test seeds weighings in the DELTA database
 * and matching Logo records, then opens FormDeltaDispatchList and clicks its bar buttons through
 * Dialogs.Run, answering each modal form in the order it appears. It then checks the captured form
 * texts, the grid rows, the Opsiyon11/Opsiyon12 columns written back to SecondWeightLog, and the
 * fiches read back from Logo. Weighing, Logo and Template must run before Open, because Open reads
 * the grid right after constructing the form. Dispose restores the program-wide settings that a
 * test may have changed.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Modules.Delta.Data;
using E_DONUSUM.Modules.Delta.Forms;
using E_DONUSUM.Modules.Delta.models;
using E_DONUSUM.Utils;
using Logo;
using Logo.Models;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// The Delta module: FormDeltaDispatchList as MainForm opens it, over the SQL
    /// stand-in's DELTA and LOGO databases. Each test makes its own firm, component and weighings
    /// (dated today), and the matching Logo card, item, main unit and ship-to address.
    /// </summary>
    [Collection("Program")]
    public class DeltaTests : IDisposable
    {
        /// <summary>
        /// The Random is static, so all instances share one sequence. Next(1000, 200000) gives
        /// 1000..199999, so n ranges from 10000 to 1999990 and is always a multiple of 10. That
        /// leaves SevkNos n+1..n+9 for this instance alone; for example, n = 12340 reserves
        /// 12341..12349.
        /// </summary>
        static readonly Random Random = new Random();
        readonly int n = Random.Next(1000, 200000) * 10;
        /// <summary>
        /// Holds "D" followed by n. It is the Delta firm and component Ident and the Logo EDINO and
        /// NAME4, and it suffixes every name and code the test creates, so the rows of concurrent
        /// or earlier tests never match.
        /// </summary>
        readonly string p;

        public DeltaTests()
        {
            p = "D" + n;
            // Rewrites the whole Delta ini file for each test, so Ini.Write calls from earlier
            // tests do not leak. CariAktarmi starts at 0, and the tests that need the second-firm
            // posting write 1 themselves. TasiyiciKodu TAS01 is the carrier code later asserted on
            // the e-dispatch fiche.
            File.WriteAllText(DeltaParameters.INI_FILE_PATH, $"[DB]\nDataSource=127.0.0.1,{ProgramFixture.SqlPort}\nUserID=sa\nPassword=sa\nInitialCatalog=DELTA\nFirmNumber=2\nPeriodNumber=1\n" +
                "[DELTA]\nFirmaVergiNo=1234567890\nTasiyiciKodu=TAS01\nCariAktarmi=0\n");
            // The Name values here equal the Firm and Component strings that Weighing stores. The
            // list test expects CariNo and MalzemeKodu to come back as these Idents.
            Sql("INSERT INTO Firm (Ident, Name) VALUES (@p0, @p1)", p, "Firma " + p);
            Sql("INSERT INTO Companent (Ident, Name) VALUES (@p0, @p1)", p, "Malzeme " + p);
        }

        public void Dispose()
        {
            // Restores the fixture's settings and reloads the Logo info, so firm-number or
            // connection changes made by a test do not carry into the next one.
            ProgramFixture.WriteSettings();
            Program.LogoBilgileriniAyarla();
        }

        static object Sql(string sql, params object[] args) => Db.Run("DELTA", sql, args);

        /// <summary>A weighing of this test's firm (i = 1..9), weighed today at 10:00 unless told; returns its SevkNo.</summary>
        long Weighing(int i, string opt11 = null, string opt12 = null, DateTime? date = null, string component = null, string site = null, int? status = 1)
        {
            // Opsiyon1 packs the driver as name, surname and ID separated by commas, which the
            // list splits into Sname, Family and TC. Opsiyon3 is the ship-to code, "A"+p by
            // default, so it matches the SHIPINFO row Logo creates. A non-null Opsiyon12 marks the
            // weighing as e-dispatch posted and a non-null Opsiyon11 as paper posted. UserName is
            // set only for i == 1. The returned SevkNo is n + i.
            Sql("INSERT INTO SecondWeightLog (SevkNo, Plate, CDate, Firm, Component, Opsiyon1, Opsiyon2, Opsiyon3, Opsiyon11, Opsiyon12, FirstWeight, SecondWeight, Net, UserName, Status) " +
                "VALUES (@p0, '06 DLT 06', @p1, @p2, @p3, 'MEHMET,DEMİR,12345678950', 'TAŞIYICI', @p4, @p5, @p6, 14000, 33000, 19000, @p7, @p8)",
                n + i, date ?? DateTime.Today.AddHours(10), "Firma " + p, component ?? "Malzeme " + p, site ?? "A" + p, opt11, opt12, i == 1 ? "KANTAR" : null, status);
            return n + i;
        }

        /// <summary>The card (E-İş Kodu = the Delta firm's Ident), item (Açıklama 3 = the component's Ident), main unit and ship-to address in a Logo firm.</summary>
        LG_FFF_CLCARD Logo(int firm)
        {
            var context = Program.LogoContext.GetFirmContext(firm);
            // EDINO = p is what links this card to the Delta firm's Ident. It is the card that the
            // postings must put into CLIENTREF.
            var card = new LG_FFF_CLCARD { CODE = "120." + p, DEFINITION_ = "Firma " + p, EDINO = p, ACCEPTEINV = 1 };
            context.CLCARD.Ekle(card);
            // UNITSETREF = n ties this KG main-unit line to the item below, so the posted line can
            // find its unit.
            context.UNITSETL.Ekle(new LG_FFF_UNITSETL { UNITSETREF = n, CODE = "KG", NAME = "Kilogram", GLOBALCODE = "KGM", MAINUNIT = 1 });
            context.ITEMS.Ekle(new LG_FFF_ITEMS { CODE = "M" + p, NAME = "Malzeme " + p, NAME4 = p, UNITSETREF = n, VAT = 20 });
            // Must come after the card's Ekle, whose LOGICALREF becomes CLIENTREF here. The code
            // "A"+p equals Weighing's default site, so default weighings find this address.
            context.SHIPINFO.Ekle(new LG_FFF_SHIPINFO { CLIENTREF = card.LOGICALREF, CODE = "A" + p, TITLE = "Şantiye " + p, ADDR1 = "Adres " + p });
            return card;
        }

        /// <summary>A number template of the firm that has issued no number yet; set as the firm's template of the given kind.</summary>
        L_LDOCNUM Template(int firm, string kind)
        {
            // Prefixing the firm number keeps the two firms' numbers apart. LASTASGND ends in 000
            // and FIRSTNUM in 001, so the first posting gets firm+p+"001" and the next "002", as
            // the e-dispatch test checks against LASTASGND.
            var template = new L_LDOCNUM { FIRMNR = (short)firm, DOCTYP = 2, DOCIDEN = 1, LASTASGND = firm + p + "000", FIRSTNUM = firm + p + "001", EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            Program.LogoContext.LDOCNUM.Ekle(template);
            // Overwrites the firm's whole fiche-number file with a single [FICHE] key, mapping the
            // kind to this template's LOGICALREF. Only one kind per firm file is therefore set at
            // a time.
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, $"fiche_numbers_{firm}_1.txt"), $"[FICHE]\n{kind}={template.LOGICALREF}\n");
            return template;
        }

        static GridView Grid(Form form) => Ui.Field<GridView>(form, "gridView1");

        /// <summary>
        /// Reads the rows in the view's current order, so an index from FindIndex is valid for
        /// SelectRow and for the inner DataGridView rows.
        /// </summary>
        static List<DELTA_IRSALIYELER> Rows(Form form) =>
            Enumerable.Range(0, Grid(form).RowCount).Select(i => (DELTA_IRSALIYELER)Grid(form).GetRow(i)).ToList();

        /// <summary>
        /// Keeps only this instance's SevkNos and sorts them ascending. Rows from other tests in
        /// the shared DELTA database are ignored, and assertions can list weighings in creation
        /// order.
        /// </summary>
        List<long> Mine(Form form) => Rows(form).Select(x => x.SevkNo).Where(x => x > n && x < n + 10).OrderBy(x => x).ToList();

        /// <summary>
        /// Returns one text per modal form seen during the click. The answers are applied to those
        /// forms in order.
        /// </summary>
        static List<string> Click(Form form, string button, params Action<Form>[] answers) =>
            Dialogs.Run(() => Ui.Field<BarItem>(form, button).PerformClick(), answers);

        /// <summary>
        /// Fills the filter dialog: start date, hide e-dispatch-posted rows, and hide paper-posted
        /// rows. OK then applies it.
        /// </summary>
        static Action<Form> Filter(DateTime start, bool hideDispatched, bool hidePaper) => f =>
        {
            Ui.Field<DateEdit>(f, "deStartDate").EditValue = start;
            Ui.Field<CheckEdit>(f, "ceIslenenleriGosterme").Checked = hideDispatched;
            Ui.Field<CheckEdit>(f, "cbIslenenCariGosterme").Checked = hidePaper;
            Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
        };

        /// <summary>Opens the list on today's unposted weighings and selects the given ones; e-dispatch box as told.</summary>
        static FormDeltaDispatchList Open(bool eDispatch, params long[] numbers)
        {
            var form = new FormDeltaDispatchList();
            // The grid is already loaded by the constructor. This only sets the posting-kind box
            // that the transfer reads.
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = eDispatch;
            // Clears any default selection so that only the requested rows are selected. A number
            // not in the list gives FindIndex -1, so callers pass today's unposted weighings.
            Grid(form).ClearSelection();
            var rows = Rows(form);
            foreach (var number in numbers)
                Grid(form).SelectRow(rows.FindIndex(x => x.SevkNo == number));
            return form;
        }

        /// <summary>"caption|message" of each modal form seen.</summary>
        static List<string> Messages(List<string> seen) => seen.Select(x => x.Substring(x.IndexOf('|') + 1)).ToList();

        /// <summary>
        /// The "as string" cast turns a database NULL into null, which the tests use as "not
        /// posted".
        /// </summary>
        static string Opsiyon(long sevkNo, int i) => Sql($"SELECT Opsiyon{i} FROM SecondWeightLog WHERE SevkNo = @p0", sevkNo) as string;

        /// <summary>
        /// The Opsiyon column holds the fiche's Logo reference as text. int.Parse throws on null,
        /// so this is only called for posted weighings.
        /// </summary>
        static LG_FFF_PP_STFICHE Fiche(int firm, string reference) =>
            new Logo.Services.PeriodServiceContext(Program.LogoContext.GetFirmContext(firm).GetPeriodContext(1)).Dispatch.StokFisiBul(int.Parse(reference), true, true, true, true, true, true, true);

        [Fact]
        public void List_OpensOnTodaysUnposted_SplitsTheDriver_AndTheFilterPicksDatesAndPosted()
        {
            // Four weighings: unposted today, e-dispatch posted, paper posted, and unposted
            // yesterday.
            long today = Weighing(1), dispatched = Weighing(2, opt12: "5"), paper = Weighing(3, opt11: "7"), yesterday = Weighing(4, date: DateTime.Today.AddDays(-1));
            FormDeltaDispatchList form = null;

            // The MainForm handler shows the list modally. The callback checks the first load,
            // which holds only today's unposted weighing, then closes the form.
            var seen = Dialogs.Run(() => Ui.Handler(new MainForm(), "btnModulDeltaAktarim_ItemClick"), f =>
            {
                form = (FormDeltaDispatchList)f;
                Assert.Equal(new[] { today }, Mine(f));
                var row = Rows(f).Single(x => x.SevkNo == today);
                Assert.Equal(new[] { "MEHMET", "DEMİR", "12345678950", p, p, "Firma " + p }, new[] { row.Sname, row.Family, row.TC, row.CariNo, row.MalzemeKodu, row.Firmalar?.Name });
                Assert.Equal(19000, row.NetTarti);
                f.Close();
            });

            Assert.StartsWith("FormDeltaDispatchList|", Assert.Single(seen));
            // From yesterday with both hide boxes off, all four weighings appear.
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), false, false));
            Assert.Equal(new[] { today, dispatched, paper, yesterday }, Mine(form));
            var dgv = Ui.Field<DataGridView>(Ui.Field<GridControl>(form, "gridControl1"), "Grid");
            // Only the unposted row is drawn in DarkRed; both kinds of posted rows are not.
            Assert.Equal(Color.DarkRed, dgv.Rows[Rows(form).FindIndex(x => x.SevkNo == today)].DefaultCellStyle.ForeColor);
            Assert.NotEqual(Color.DarkRed, dgv.Rows[Rows(form).FindIndex(x => x.SevkNo == dispatched)].DefaultCellStyle.ForeColor);
            Assert.NotEqual(Color.DarkRed, dgv.Rows[Rows(form).FindIndex(x => x.SevkNo == paper)].DefaultCellStyle.ForeColor);

            // Hiding dispatched rows drops the Opsiyon12 one but keeps the paper one.
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), true, false));
            Assert.Equal(new[] { today, paper, yesterday }, Mine(form));
            // The marker is set directly in the database, and btnYenile reloads with the current
            // filter, so today's row disappears.
            Sql("UPDATE SecondWeightLog SET Opsiyon12 = '9' WHERE SevkNo = @p0", today);
            Click(form, "btnYenile");
            Assert.Equal(new[] { paper, yesterday }, Mine(form));
            // Closing the filter dialog without OK leaves the previous list unchanged.
            Click(form, "btnList", Dialogs.Close);
            Assert.Equal(new[] { paper, yesterday }, Mine(form));
        }

        [Fact]
        public void List_WithAWrongConnection_WarnsAndOpensTheSettings()
        {
            // A wrong password makes the constructor itself show a warning and then open the
            // settings form, leaving the grid empty.
            Ini.Write("DB", "Password", "yanlis", DeltaParameters.INI_FILE_PATH);
            FormDeltaDispatchList form = null;

            var seen = Dialogs.Run(() => form = new FormDeltaDispatchList());

            Assert.Equal("Dikkat|Veritabanı ayarlarında hata var", Messages(seen)[0]);
            Assert.StartsWith("FormDeltaSettings|", seen[1]);
            Assert.Equal(0, Grid(form).RowCount);
        }

        [Fact]
        public void Transfer_PostsAnEDispatch_WithDriverPlateAddressAndSquareCode_AndMarksTheWeighing()
        {
            var card = Logo(1);
            var template = Template(1, "EIrsaliye");
            long sevkNo = Weighing(1);
            var form = Open(true, sevkNo);

            // Yes answers the confirmation and Ok answers the result message.
            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(new[] { "Dikkat|1 Adet irsaliye Logo'ya E-irsaliye Firmasına işlensin mi?", "Bilgi|1 adet irsaliye Logo'ya işlendi" }, Messages(seen));
            var fiche = Fiche(1, Opsiyon(sevkNo, 12));
            // The posting writes Opsiyon12 both to the database and to the in-memory grid row.
            Assert.Equal(Rows(form).Single(x => x.SevkNo == sevkNo).Opsiyon12, Opsiyon(sevkNo, 12));
            Assert.Equal(new object[] { "1" + p + "001", (short)1, STFICHE_TRCODE.GonderimIrsaliyesi, card.LOGICALREF, "TAS01" }, new object[] { fiche.FICHENO, fiche.EDESPATCH, fiche.TRCODE, fiche.CLIENTREF, fiche.SHPAGNCOD });
            Assert.Equal("Şantiye " + p, fiche.SHIPINFO.TITLE);
            Assert.Equal(19000, Assert.Single(fiche.STLINES).AMOUNT);
            Assert.Equal("M" + p, fiche.STLINES[0].ITEMS.CODE);
            Assert.Equal(new[] { "MEHMET", "DEMİR", "12345678950", "06 DLT 06" }, new[] { fiche.EINVOICEDET.DRIVERNAME1, fiche.EINVOICEDET.DRIVERSURNAME1, fiche.EINVOICEDET.DRIVERTCKNO1, fiche.EINVOICEDET.PLATENUM1 });
            // The fiche's detailed-info data is UTF-8 text carrying the issued number.
            Assert.Contains($"<IRSALIYENO>1{p}001</IRSALIYENO>", Encoding.UTF8.GetString(fiche.DetayliBilgi.LDATA));

            // A second posting takes the next number and advances the template's LASTASGND to
            // match.
            long next = Weighing(2);
            Click(Open(true, next), "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);
            Assert.Equal("1" + p + "002", Fiche(1, Opsiyon(next, 12)).FICHENO);
            Assert.Equal("1" + p + "002", Program.LogoContext.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
        }

        [Fact]
        public void Transfer_AShipToAddressNotInLogo_IsEnteredAndCreated_ButNotWithACodeOver24Characters()
        {
            var card = Logo(1);
            Template(1, "EIrsaliye");
            // "L" plus p padded to 24 characters gives a 25-character code, one over the limit.
            string longCode = "L" + p.PadRight(24, 'X');
            // None of these sites exists in Logo, and all three have a null Status.
            long fresh = Weighing(1, site: "B" + p, status: null), tooLong = Weighing(2, site: longCode, status: null), closed = Weighing(3, site: "C" + p, status: null);
            var form = Open(true, fresh, tooLong, closed);
            var entered = new List<string>();
            Action<Form> address = f =>
            {
                entered.Add(Ui.Field<TextEdit>(f, "teKodu").Text + "|" + Ui.Field<TextEdit>(f, "teUnvan").Text);
                Ui.Field<TextEdit>(f, "teAdres").Text = "Yeni Adres " + p;
                Ui.Field<TextEdit>(f, "teIlce").Text = "MERKEZ";
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
            };

            // Answers in order: address form for the fresh site, address form for the long code,
            // Ok to the length error, Close to the third address form, Close to the title-length
            // warning, Yes to the 2/3 confirmation, and Ok to the result.
            var seen = Click(form, "btnTransferToLogo", address, address, Dialogs.Ok, Dialogs.Close, Dialogs.Close, Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(new[] { $"B{p}|Firma {p}", $"{longCode}|Firma {p}" }, entered);
            Assert.Equal("Hata| Kodu 24 Karakter'den Büyük Olmamalı. ", Messages(seen)[2]);
            Assert.StartsWith("FormDeltaAdresSevkiyet|", seen[3]);
            Assert.Contains($"'Firma {p}' carisi için tanımlı olan adres başlığı 24 karakteri geçmemelidir.", seen[4]);
            Assert.Equal("Dikkat|2/3 adet irsaliye Logo'ya işlenebilir?" + Environment.NewLine + "Devam etmek istiyor musunuz?", Messages(seen)[5]);
            var created = Program.FirmContext.SHIPINFO.CariKartReferansiIleBul(card.LOGICALREF).Where(x => x.CODE != "A" + p).ToList();
            // The new address keeps the typed code, address and town. Its city is filled by the
            // form, not by the test.
            Assert.Equal(new[] { "B" + p, "Yeni Adres " + p, "KASTAMONU", "MERKEZ" }, new[] { created.Single().CODE, created[0].ADDR1, created[0].CITY, created[0].TOWN });
            Assert.Equal(created[0].LOGICALREF, Fiche(1, Opsiyon(fresh, 12)).SHIPINFOREF);
            Assert.Null(Opsiyon(tooLong, 12));
            // The weighing whose address form was closed is still posted, but with no ship-to
            // address.
            Assert.Equal(0, Fiche(1, Opsiyon(closed, 12)).SHIPINFOREF);
        }

        [Fact]
        public void Transfer_Refuses_WithoutARowAPostingKindOrASoundNumberTemplate()
        {
            Logo(1);
            long sevkNo = Weighing(1);
            // With no row selected, the transfer only warns.
            var form = Open(true);
            Assert.Equal(new[] { "Dikkat|İrsaliye seçmelisiniz" }, Messages(Click(form, "btnTransferToLogo")));

            // With the e-dispatch box off and CariAktarmi 0, no posting kind is chosen.
            form = Open(false, sevkNo);
            Assert.Equal(new[] { "Dikkat|E-Irsaliye ya da Cari işlenmesine işaret ediniz" }, Messages(Click(form, "btnTransferToLogo")));

            form = Open(true, sevkNo);
            // A template reference of 0 gives a warning and then opens SettingsForm.
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, "fiche_numbers_1_1.txt"), "[FICHE]\nEIrsaliye=0\n");
            var seen = Click(form, "btnTransferToLogo");
            Assert.Equal("Dikkat|Fiş şablon ayarları yapılmalıdır. E-İrsaliye numara şablonu bulunamadı.", Messages(seen)[0]);
            Assert.StartsWith("SettingsForm|", seen[1]);

            var template = Template(1, "EIrsaliye");
            // The template now claims its first number is 005 while LASTASGND still ends in 000.
            // The error quotes LASTASGND, and the weighing stays unmarked.
            template.FIRSTNUM = "1" + p + "005";
            Program.LogoContext.LDOCNUM.Guncelle(template);
            seen = Click(form, "btnTransferToLogo");
            Assert.StartsWith($"Hata|Fiş şablonundaki son eklenen irsaliye numarası ('1{p}000') ile bir kayıt bulunamadı.", Messages(seen).Single());
            Assert.Null(Opsiyon(sevkNo, 12));
        }

        [Fact]
        public void Transfer_StopsAtAWeighingWithoutAnItemCode_AndSkipsPostedOrUnmatchedOnes()
        {
            Logo(1);
            Template(1, "EIrsaliye");
            // A component name missing from Companent yields no item code, and the whole transfer
            // stops before writing anything.
            long noItem = Weighing(1, component: "Yok " + p);
            var form = Open(true, noItem);
            Assert.Equal(new[] { "Hata|Malzeme Kodu bulunamadı." }, Messages(Click(form, "btnTransferToLogo")));
            Assert.Null(Opsiyon(noItem, 12));

            // This firm has no Logo card, so its weighing cannot be matched.
            Sql("INSERT INTO Firm (Ident, Name) VALUES (@p0, @p1)", "X" + p, "Başka " + p);
            long posted = Weighing(2), unmatched = Weighing(3);
            Sql("UPDATE SecondWeightLog SET Firm = @p0 WHERE SevkNo = @p1", "Başka " + p, unmatched);
            form = Open(true, posted, unmatched);
            // Only the in-memory row is marked, yet the transfer already treats it as posted.
            Rows(form).Single(x => x.SevkNo == posted).Opsiyon12 = "5";

            var seen = Click(form, "btnTransferToLogo");

            // Both skip reasons arrive together in the first message, followed by a warning that
            // nothing is left to post.
            Assert.Contains($"{posted} numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: 5", seen[0]);
            Assert.Contains($"'X{p}' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {unmatched}", seen[0]);
            Assert.Equal("Dikkat|Seçilenler arasında işlenebilecek irsaliye bulunmuyor", Messages(seen)[1]);
            Assert.Null(Opsiyon(unmatched, 12));
        }

        [Fact]
        public void Transfer_ToTheSecondFirm_PostsAPaperDispatchThere_AndComesBackToTheFirstFirm()
        {
            // With CariAktarmi 1 and the e-dispatch box off, the weighing is posted as a paper
            // dispatch to firm 2. It is recorded in Opsiyon11, and the program then returns to
            // firm 1.
            Ini.Write("DELTA", "CariAktarmi", "1", DeltaParameters.INI_FILE_PATH);
            var card = Logo(2);
            Template(2, "ToptanSatisIrsaliyesi");
            long sevkNo = Weighing(1);
            var form = Open(false, sevkNo);

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(new[] { "Dikkat|1 Adet irsaliye Logo'ya Ticari Firmasına işlensin mi?", "Bilgi|1 adet irsaliye Logo'ya işlendi" }, Messages(seen));
            Assert.Null(Opsiyon(sevkNo, 12));
            var fiche = Fiche(2, Opsiyon(sevkNo, 11));
            Assert.Equal(new object[] { "2" + p + "001", (short)0, card.LOGICALREF, 19000.0 }, new object[] { fiche.FICHENO, fiche.EDESPATCH, fiche.CLIENTREF, fiche.STLINES.Single().AMOUNT });
            Assert.Equal(1, Program.FirmContext.FirmNumber);
            Assert.Equal(1, LogoDbSettings.FirmNumber);
        }

        [Theory]
        [InlineData(1, "EIrsaliye", 12)]
        [InlineData(2, "ToptanSatisIrsaliyesi", 11)]
        public void Transfer_PostsAWeighingWithoutFirm_WithoutACard(int firm, string kind, int opsiyon)
        {
            // Firm 1 means an e-dispatch recorded in Opsiyon12. Firm 2 means a paper dispatch
            // recorded in Opsiyon11.
            Ini.Write("DELTA", "CariAktarmi", firm == 2 ? "1" : "0", DeltaParameters.INI_FILE_PATH);
            Logo(firm);
            Template(firm, kind);
            long sevkNo = Weighing(1);
            // With no firm, the fiche is posted with CLIENTREF and SHIPINFOREF both 0.
            Sql("UPDATE SecondWeightLog SET Firm = NULL WHERE SevkNo = @p0", sevkNo);
            var form = Open(firm == 1, sevkNo);

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Equal("Bilgi|1 adet irsaliye Logo'ya işlendi", Messages(seen)[1]);
            var fiche = Fiche(firm, Opsiyon(sevkNo, opsiyon));
            Assert.Equal((0, 0), (fiche.CLIENTREF, fiche.SHIPINFOREF));
        }

        [Fact]
        public void Transfer_AFailingSecondFirmPosting_IsShown_AndTheFirstFirmIsBack()
        {
            Ini.Write("DELTA", "CariAktarmi", "1", DeltaParameters.INI_FILE_PATH);
            // With CariAmber set to X, the firm-2 posting ends in an error as the third dialog.
            // Both firm numbers are still 1 afterwards.
            Ini.Write("DELTA", "CariAmber", "X", DeltaParameters.INI_FILE_PATH);
            Logo(1);
            Logo(2);
            Template(1, "EIrsaliye");
            Template(2, "ToptanSatisIrsaliyesi");
            long sevkNo = Weighing(1);
            var form = Open(true, sevkNo);

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(3, seen.Count);
            Assert.StartsWith("Hata|", Messages(seen)[2]);
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = false;
            // A paper-only attempt lets a FormatException escape the click. The firm numbers stay
            // 1 and Opsiyon11 stays null.
            Assert.Throws<FormatException>(() => Click(form, "btnTransferToLogo"));
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
            Assert.Null(Opsiyon(sevkNo, 11));
        }

        [Fact]
        public void FicheNumbers_OfBothPostings_AreShown()
        {
            Ini.Write("DELTA", "CariAktarmi", "1", DeltaParameters.INI_FILE_PATH);
            Logo(1);
            Logo(2);
            Template(1, "EIrsaliye");
            Template(2, "ToptanSatisIrsaliyesi");
            long sevkNo = Weighing(1);
            var form = Open(true, sevkNo);
            // Four dialogs appear, a confirmation and a result message for each of the two
            // postings.
            Assert.Equal(4, Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok, Dialogs.Yes, Dialogs.Ok).Count);

            // btnLogoFisNoGoster lists the firm-1 e-dispatch number. The Cari button lists the
            // firm-2 number.
            Assert.Contains($"İrsaliye No: {sevkNo} → Logo Fiş No: 1{p}001", Assert.Single(Click(form, "btnLogoFisNoGoster")));
            Assert.Contains($"İrsaliye No: {sevkNo} → Logo Fiş No: 2{p}001", Assert.Single(Click(form, "btnLogoFisNoGosterCari")));
        }

        [Fact]
        public void Print_ShowsThePostedEDispatch_WithItsSquareCode()
        {
            Logo(1);
            Template(1, "EIrsaliye");
            long sevkNo = Weighing(1), unposted = Weighing(2);
            var form = Open(true, sevkNo);
            Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);
            var fiche = Fiche(1, Opsiyon(sevkNo, 12));

            // Printing writes eirsaliye.xml with the fiche GUID and index.html with the number,
            // SevkNo, driver and site, then shows FormViewXslt.
            var seen = Click(form, "btnPrint");

            Assert.StartsWith("FormViewXslt|", Assert.Single(seen));
            var xml = File.ReadAllText(Path.Combine(ProgramFixture.Dir, "moduller", "eirsaliye", "eirsaliye.xml"));
            Assert.Contains(fiche.GUID, xml);
            var html = File.ReadAllText(Path.Combine(ProgramFixture.Dir, "index.html"));
            Assert.Contains("1" + p + "001", html);
            Assert.Matches($@"<th>Sevk No</th>\s*<td>{sevkNo}</td>", html);
            Assert.Matches(@"<th>Şoför</th>\s*<td>MEHMET DEMİR</td>", html);
            Assert.Matches($@"<th>Sevk Yeri</th>\s*<td>A{p}</td>", html);

            // Selecting an unposted weighing makes print refuse.
            Grid(form).ClearSelection();
            Grid(form).SelectRow(Rows(form).FindIndex(x => x.SevkNo == unposted));
            Assert.Equal(new[] { "Dikkat|İşlenmeyen irsaliyeler yazdırılamaz" }, Messages(Click(form, "btnPrint")));
        }

        [Fact]
        public void Settings_ListTheDatabases_AndSaveOnlyAConnectionThatOpens()
        {
            var form = Open(false);
            List<string> databases = null;
            // Sets the password, loads the database list, picks DELTA, presses OK and closes the
            // form.
            Action<Form> fill(string password) => f =>
            {
                Ui.Field<TextEdit>(f, "tePassword").Text = password;
                Ui.Field<SimpleButton>(f, "btnLoadDatabases").PerformClick();
                databases = Ui.Field<ComboBoxEdit>(f, "cbDeltaDatabase").Properties.Items.Cast<object>().Select(x => x.ToString()).ToList();
                Ui.Field<ComboBoxEdit>(f, "cbDeltaDatabase").Text = "DELTA";
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            };
            // Setting the catalog to LOGO first shows whether a failed save leaves it untouched.
            Ini.Write("DB", "InitialCatalog", "LOGO", DeltaParameters.INI_FILE_PATH);

            var seen = Click(form, "btnSettings", fill("yanlis"));

            // With a wrong password the dialogs are the settings form and two errors. The list
            // stays empty and the catalog is not saved.
            Assert.Equal(3, seen.Count);
            Assert.StartsWith("FormDeltaSettings|", seen[0]);
            Assert.StartsWith("Hata|", Messages(seen)[1]);
            Assert.StartsWith("Hata|", Messages(seen)[2]);
            Assert.Empty(databases);
            Assert.Equal("LOGO", DeltaDbSettings.InitialCatalog);

            seen = Click(form, "btnSettings", fill("sa"));

            Assert.Equal("Bilgi|Veritabanı bilgileri kaydedildi", Messages(seen)[1]);
            Assert.Contains("DELTA", databases);
            // The listed databases include DELTA but not master.
            Assert.DoesNotContain("master", databases);
            Assert.Equal("DELTA", DeltaDbSettings.InitialCatalog);
        }

        [Fact]
        public void Parameters_AreSaved_AndTheFicheTemplatesCopiedToTheSecondFirm()
        {
            string second = Path.Combine(ProgramFixture.Dir, "fiche_numbers_2_1.txt");
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, "fiche_numbers_1_1.txt"), $"[FICHE]\nEIrsaliye={n}\n");
            // Removing firm 2's file first makes the copy made on save observable.
            File.Delete(second);
            Ini.Write("DB", "FirmNumber", "1", DeltaParameters.INI_FILE_PATH);
            var form = Open(false);

            var seen = Click(form, "btnParametreler", f =>
            {
                Ui.Field<TextEdit>(f, "teTasiyiciKodu").Text = "TAS" + n;
                Ui.Field<CheckEdit>(f, "cboxCariAktarma").Checked = true;
                var firms = Ui.Field<ComboBoxEdit>(f, "cbFirm");
                firms.SelectedItem = firms.Properties.Items.Cast<L_CAPIFIRM>().Single(x => x.NR == 2);
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            });

            Assert.Equal("Bilgi|Parametreler kaydedildi", Messages(seen)[1]);
            Assert.Equal(new object[] { "TAS" + n, true, 2, 1 }, new object[] { DeltaParameters.TasiyiciKodu, DeltaParameters.CariAktarmi, DeltaParameters.FirmNumber, DeltaParameters.PeriodNumber });
            // Saving with firm 2 copies firm 1's fiche-number file to firm 2, while the running
            // program stays on firm 1.
            Assert.Contains($"EIrsaliye={n}", File.ReadAllLines(second));
            Assert.Equal(1, Program.FirmContext.FirmNumber);
            Assert.Equal(1, LogoDbSettings.FirmNumber);
            // Adds a second period for firm 2, yet a new parameters form still selects period 1.
            Db.Run("LOGO", "INSERT INTO L_CAPIPERIOD (NR, FIRMNR, BEGDATE, ENDDATE) VALUES (2, 2, '2027-01-01', '2027-12-31')");
            try
            {
                Assert.Equal(1, ((L_CAPIPERIOD)Ui.Field<ComboBoxEdit>(new FormDeltaParameters(), "cbPeriod").SelectedItem).NR);
            }
            finally
            {
                // Runs in finally, so the extra period never outlives the test.
                Db.Run("LOGO", "DELETE FROM L_CAPIPERIOD WHERE FIRMNR = 2 AND NR = 2");
            }
        }
    }
}
