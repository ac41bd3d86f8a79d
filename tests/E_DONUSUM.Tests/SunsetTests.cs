/*
 * Runs the Sunset dispatch list against the SUNSET database, reached through Db.Run, and against
 * Logo firms 1 and 2. Each test draws a number n, builds its prefix from it, rewrites the Sunset
 * ini and inserts one customer, site, driver and recipe under id n. Notes then take ids n+1 to
 * n+9. Logo, Template and FicheNumber add the matching Logo rows and number templates, Open lists
 * today's notes and selects some, and Click presses a bar item while Dialogs.Run answers the
 * dialogs. STFICHEREF1 and STFICHEREF2, read back from a note, lead to the fiche posted in firm 1
 * or firm 2.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Modules.Sunset.Data;
using E_DONUSUM.Modules.Sunset.Forms;
using E_DONUSUM.Modules.Sunset.Models;
using E_DONUSUM.Utils;
using Logo;
using Logo.Models;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// The Sunset module: FormSunsetDispatchList as MainForm opens it, over the SQL
    /// stand-in's SUNSET and LOGO databases. Each test makes its own customer, site, driver, recipe
    /// and notes (dated today), and the matching Logo card, item and main unit.
    /// </summary>
    [Collection("Program")]
    public class SunsetTests : IDisposable
    {
        static readonly Random Random = new Random();
        /// <summary>
        /// Next(1000, 200000) times ten gives 10000 to 1999990. For example, 12340 gives p
        /// "S12340", note ids 12341 to 12349 and notes "S12340-1" onwards. Being a multiple of ten
        /// keeps the note ids of two different draws apart.
        /// </summary>
        readonly int n = Random.Next(1000, 200000) * 10;
        readonly string p;

        public SunsetTests()
        {
            p = "S" + n;
            // Rewrites the whole ini for each test: a connection on the fixture's SQL port to
            // SUNSET, Sunset firm 2 period 1, and the tax number and carrier code that the posted
            // fiche later carries.
            File.WriteAllText(SunsetParameters.INI_FILE_PATH, $"[DB]\nDataSource=127.0.0.1,{ProgramFixture.SqlPort}\nUserID=sa\nPassword=sa\nInitialCatalog=SUNSET\nFirmNumber=2\nPeriodNumber=1\n[SUNSET]\nFirmaVergiNo=1234567890\nTasiyiciKodu=TAS01\n");
            // Customer, site, driver and recipe all use id n, which each note points to.
            Sql("INSERT INTO SUNSET_FIRMALAR (ID, CARINO, ADI) VALUES (@p0, @p1, @p2)", n, p, "Müşteri " + p);
            Sql("INSERT INTO SUNSET_SANTIYELER (ID, ADI, KENT, ILCE, FAX) VALUES (@p0, @p1, 'ANKARA', 'ETİMESGUT', '06790')", n, "Şantiye " + p);
            Sql("INSERT INTO SUNSET_SOFORLER (ID, SOFOR, TELEFON1) VALUES (@p0, 'Ali Veli Kaya', '12345678950')", n);
            Sql("INSERT INTO SUNSET_RECETELER (ID, RECETE_NO, ADI) VALUES (@p0, @p1, 'C30 BETON')", n, "R" + p);
        }

        public void Dispose()
        {
            // Restores the fixture settings and runs the Logo setup again, so firm 1 is current
            // for the next test.
            ProgramFixture.WriteSettings();
            Program.LogoBilgileriniAyarla();
        }

        static object Sql(string sql, params object[] args) => Db.Run("SUNSET", sql, args);

        /// <summary>A note of this test's customer (i = 1..9), at ten o'clock today unless told.</summary>
        string Note(int i, int? ref1 = null, int? ref2 = null, DateTime? date = null, string customer = null)
        {
            // Note i gets id n+i and number p-i. Null ref1 and ref2 leave it unposted, while a
            // value marks it as posted to firm 1 or firm 2 respectively.
            string no = p + "-" + i;
            Sql("INSERT INTO SUNSET_IRSALIYELER (ID, IRSALIYE_NO, TARIH, NET_MIKTAR, DOKUM, OPERATOR, MUSTERI_CARINO, BETON_TURU, BETON_KODU, BETON_ADI, " +
                "KAMYON_PLAKA, KAMYON_SOFOR, SANTIYE_ID, RECETE_ID, SOFOR_ID, STFICHEREF1, STFICHEREF2) " +
                "VALUES (@p0, @p1, @p2, 8.5, 'P', 'Operatör', @p3, 'C30/37', 'C30', 'C30 BETON', '06 ABC 123', 'Ali Veli Kaya', @p4, @p4, @p4, @p5, @p6)",
                n + i, no, date ?? DateTime.Today.AddHours(10), customer ?? p, n, ref1, ref2);
            return no;
        }

        /// <summary>The customer card (E-İş Kodu = CARINO), item (Açıklama 3 = recipe number) and main unit in a Logo firm.</summary>
        FirmContext Logo(int firm)
        {
            // The card's EDINO equals the Sunset CARINO and the item's NAME4 the recipe number,
            // which the transfer matches on. The unit set, also under id n, has M3 as its main
            // unit.
            var context = Program.LogoContext.GetFirmContext(firm);
            context.CLCARD.Ekle(new LG_FFF_CLCARD { CODE = "120." + p, DEFINITION_ = "Müşteri " + p, EDINO = p, ACCEPTEINV = 1 });
            context.UNITSETL.Ekle(new LG_FFF_UNITSETL { UNITSETREF = n, CODE = "M3", NAME = "Metreküp", GLOBALCODE = "MTQ", MAINUNIT = 1 });
            context.ITEMS.Ekle(new LG_FFF_ITEMS { CODE = "B" + p, NAME = "Beton " + p, NAME4 = "R" + p, UNITSETREF = n, VAT = 20 });
            return context;
        }

        /// <summary>
        /// A number template of the firm, set in its fiche_numbers file as the given kind. Its last
        /// number (this test's prefix + "001") is used by a fiche unless told otherwise.
        /// </summary>
        L_LDOCNUM Template(int firm, string kind, bool lastUsed = true)
        {
            // With lastUsed, a fiche numbered p+"001" is added too, so the next posting gets
            // p+"002". Without it, the transfer refuses because no fiche carries the last number,
            // unless LASTASGND is lowered first.
            var template = new L_LDOCNUM { FIRMNR = (short)firm, DOCTYP = 2, DOCIDEN = 1, FIRSTNUM = p + "001", LASTASGND = p + "001", EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            Program.LogoContext.LDOCNUM.Ekle(template);
            if (lastUsed)
                Fiche(firm, p + "001");
            FicheNumber(firm, kind, template.LOGICALREF);
            return template;
        }

        /// <summary>Sets one template of the firm's fiche_numbers file and keeps the others.</summary>
        static void FicheNumber(int firm, string kind, int value)
        {
            // Each firm has its own period-1 file. Lines of other kinds are kept, a missing file
            // starts with the [FICHE] header, and a value of 0 leaves the kind without a template.
            string path = Path.Combine(ProgramFixture.Dir, $"fiche_numbers_{firm}_1.txt");
            var lines = File.Exists(path) ? File.ReadAllLines(path).Where(x => !x.StartsWith(kind + "=")).ToList() : new List<string> { "[FICHE]" };
            File.WriteAllLines(path, lines.Concat(new[] { $"{kind}={value}" }));
        }

        static LG_FFF_PP_STFICHE Fiche(int firm, string number)
        {
            // A wholesale despatch fiche dated today in period 1 of the given firm.
            var fiche = new LG_FFF_PP_STFICHE { FICHENO = number, TRCODE = STFICHE_TRCODE.Toptan_Satis_Irsaliyesi, DATE_ = DateTime.Today, SHIPDATE = DateTime.Today, DOCDATE = DateTime.Today, GUID = Guid.NewGuid().ToString() };
            Program.LogoContext.GetFirmContext(firm).GetPeriodContext(1).STFICHE.Ekle(fiche);
            return fiche;
        }

        /// <summary>
        /// The 'as' cast turns a NULL column into null, which means the note is not posted to that
        /// firm.
        /// </summary>
        int? Ref(int i, int which) => Sql($"SELECT STFICHEREF{which} FROM SUNSET_IRSALIYELER WHERE ID = @p0", n + i) as int?;

        static GridView Grid(Form form) => Ui.Field<GridView>(form, "gridView1");

        /// <summary>
        /// Rows in displayed order, so an index found here is passed straight to SelectRow.
        /// </summary>
        static List<SUNSET_IRSALIYELER> Rows(Form form) =>
            Enumerable.Range(0, Grid(form).RowCount).Select(i => (SUNSET_IRSALIYELER)Grid(form).GetRow(i)).ToList();

        static List<string> Click(Form form, string button, params Action<Form>[] answers) =>
            Dialogs.Run(() => Ui.Field<BarItem>(form, button).PerformClick(), answers);

        /// <summary>
        /// The answer for the list filter: a start date, with both hide-posted boxes set alike.
        /// </summary>
        static Action<Form> Filter(DateTime start, bool hidePosted) => f =>
        {
            Ui.Field<DateEdit>(f, "deStartDate").EditValue = start;
            Ui.Field<CheckEdit>(f, "ceIslenenleriGosterme").Checked = hidePosted;
            Ui.Field<CheckEdit>(f, "cbIslenenCariGosterme").Checked = hidePosted;
            Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
        };

        /// <summary>Opens the list, lists today's notes with the posted ones and selects the given notes.</summary>
        static FormSunsetDispatchList Open(params string[] numbers)
        {
            // Lists from today with posted notes shown, then replaces the selection with exactly
            // the given notes; no numbers leaves nothing selected.
            var form = new FormSunsetDispatchList();
            Click(form, "btnList", Filter(DateTime.Today, false));
            Grid(form).ClearSelection();
            var rows = Rows(form);
            foreach (var number in numbers)
                Grid(form).SelectRow(rows.FindIndex(x => x.IRSALIYE_NO == number));
            return form;
        }

        static string SunsetIni(string key) => Ini.Read("SUNSET", key, null, SunsetParameters.INI_FILE_PATH);

        [Fact]
        public void List_OpensOnTodaysUnpostedNotes_AndTheFilterPicksDatesAndPosted()
        {
            // One unposted note today, one posted to firm 1, and one at 23:00 yesterday that the
            // default list must leave out.
            string today = Note(1), posted = Note(2, ref1: 5), yesterday = Note(3, date: DateTime.Today.AddDays(-1).AddHours(23));
            FormSunsetDispatchList form = null;
            var main = new MainForm();

            // The module button opens the list as a dialog. The answer keeps the form and closes
            // it, and its grid still holds what it first listed.
            var seen = Dialogs.Run(() => Ui.Handler(main, "btnModulSunsetAktarim_ItemClick"), f =>
            {
                form = (FormSunsetDispatchList)f;
                f.Close();
            });

            var numbers = Rows(form).Select(x => x.IRSALIYE_NO).ToList();
            Assert.Contains(today, numbers);
            Assert.DoesNotContain(posted, numbers);
            Assert.DoesNotContain(yesterday, numbers);
            Assert.Equal("Müşteri " + p, Rows(form).Single(x => x.IRSALIYE_NO == today).MUSTERI.ADI);
            Assert.StartsWith("FormSunsetDispatchList|", Assert.Single(seen));
            // From yesterday with posted notes shown, all three appear and the posted one reads
            // İşlendi.
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), false));
            var rows = Rows(form);
            Assert.Equal(new[] { today, posted, yesterday }, rows.Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p + "-")).OrderBy(x => x));
            Assert.Equal("İşlendi", Grid(form).GetRowCellDisplayText(rows.FindIndex(x => x.IRSALIYE_NO == posted), Grid(form).Columns["clmIslenmeDurumu"]));

            // A firm-2 posting alone also counts as posted, so with hiding on, today's note
            // disappears too.
            Sql("UPDATE SUNSET_IRSALIYELER SET STFICHEREF2 = 7 WHERE IRSALIYE_NO = @p0", today);
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), true));
            Assert.Equal(new[] { yesterday }, Rows(form).Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p + "-")));
            Sql("UPDATE SUNSET_IRSALIYELER SET STFICHEREF2 = NULL WHERE IRSALIYE_NO = @p0", today);
            // Refresh repeats the last filter. With the reference cleared, today's note is back
            // while the firm-1 posted note stays hidden.
            Click(form, "btnYenile");
            Assert.Equal(new[] { today, yesterday }, Rows(form).Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p + "-")).OrderBy(x => x));
        }

        [Fact]
        public void Transfer_PostsTheSelectedNoteAsAnEDispatch_AndMarksIt()
        {
            Logo(1);
            // LASTASGND is set one lower, to p+"000", and the first posting is expected to get
            // p+"001".
            var template = Template(1, "EIrsaliye", lastUsed: false);
            template.LASTASGND = p + "000";
            Program.LogoContext.LDOCNUM.Guncelle(template);
            // IrsaliyeAmber 2 comes back as the fiche's SOURCEINDEX.
            Ini.Write("SUNSET", "IrsaliyeAmber", "2", SunsetParameters.INI_FILE_PATH);
            var form = Open(Note(1), Note(2));
            // Note 2 is unselected again, so only note 1 is posted and the confirmation counts
            // one.
            Grid(form).UnselectRow(Rows(form).FindIndex(x => x.IRSALIYE_NO == p + "-2"));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("1 adet irsaliye Logo'ya işlensin mi?", seen[0]);
            Assert.Contains("1 adet irsaliye Logo'ya işlendi", seen[1]);
            Assert.Null(Ref(2, 1));
            var fiche = Program.PeriodServiceContext.Dispatch.StokFisiBul(Ref(1, 1).Value, true, true, true, true, true, true, true);
            Assert.Equal(p + "001", fiche.FICHENO);
            Assert.Equal(("120." + p, (short)1, "TAS01", (short)2), (fiche.CLCARD.CODE, fiche.EDESPATCH, fiche.SHPAGNCOD, fiche.SOURCEINDEX));
            var line = Assert.Single(fiche.STLINES);
            Assert.Equal((8.5, "B" + p, "M3"), (line.AMOUNT, line.ITEMS.CODE, line.UNITSETL.CODE));
            // The driver's name is split at its last space: "Ali Veli Kaya" gives "Ali Veli" and
            // "Kaya".
            Assert.Equal(("Ali Veli", "Kaya", "06 ABC 123", "12345678950"), (fiche.EINVOICEDET.DRIVERNAME1, fiche.EINVOICEDET.DRIVERSURNAME1, fiche.EINVOICEDET.PLATENUM1, fiche.EINVOICEDET.DRIVERTCKNO1));
            // The site becomes the shipping info: id n as code, its name as title, FAX as post
            // code and KENT as city.
            Assert.Equal((n.ToString(), "Şantiye " + p, "06790", "ANKARA"), (fiche.SHIPINFO.CODE, fiche.SHIPINFO.TITLE, fiche.SHIPINFO.POSTCODE, fiche.SHIPINFO.CITY));
            Assert.Contains($"<VKN>1234567890</VKN><IRSALIYENO>{p}001</IRSALIYENO>", System.Text.Encoding.UTF8.GetString(fiche.DetayliBilgi.LDATA));

            // Posting note 2 next takes p+"002" and moves the template's last number along with
            // it.
            Grid(form).ClearSelection();
            Grid(form).SelectRow(Rows(form).FindIndex(x => x.IRSALIYE_NO == p + "-2"));
            Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);
            Assert.Equal(p + "002", Program.PeriodContext.STFICHE.ReferansIleBul(Ref(2, 1).Value).FICHENO);
            Assert.Equal(p + "002", Program.LogoContext.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
        }

        [Fact]
        public void Transfer_IsRefused_WithoutSelectionModeTemplate_OrWithANumberGap()
        {
            Logo(1);
            var form = Open(Note(1));
            // With neither e-dispatch nor the customer posting ticked, the transfer stops at once.
            Assert.Contains("E-Irsaliye ya da Cari işlenmesine işaret ediniz", Assert.Single(Click(form, "btnTransferToLogo")));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;

            // With the template set to 0, the transfer reports it missing and opens SettingsForm.
            FicheNumber(1, "EIrsaliye", 0);
            var seen = Click(form, "btnTransferToLogo");
            Assert.Contains("E-İrsaliye numara şablonu bulunamadı", seen[0]);
            Assert.StartsWith("SettingsForm|", seen[1]);

            Template(1, "EIrsaliye", lastUsed: false);
            Assert.Contains($"('{p}001') ile bir kayıt bulunamadı", Assert.Single(Click(form, "btnTransferToLogo")));

            // With nothing selected the transfer refuses, and note 1 stays unposted through every
            // refusal.
            Grid(form).ClearSelection();
            Assert.Contains("İrsaliye seçmelisiniz", Assert.Single(Click(form, "btnTransferToLogo")));
            Assert.Null(Ref(1, 1));

            Template(1, "EIrsaliye");
            string noCode = Note(2);
            // A NULL BETON_KODU stops the transfer with a material-code error before anything is
            // posted.
            Sql("UPDATE SUNSET_IRSALIYELER SET BETON_KODU = NULL WHERE ID = @p0", n + 2);
            form = Open(noCode);
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
            Assert.Contains("|Hata|Malzeme Kodu bulunamadı.", Assert.Single(Click(form, "btnTransferToLogo")));
            Assert.Null(Ref(2, 1));
        }

        [Fact]
        public void Transfer_ListsTheNotesItCannotPost_AndAsksForThePartialCount()
        {
            Logo(1);
            Template(1, "EIrsaliye");
            // A Sunset customer that has no Logo card, used by note 3.
            Sql("INSERT INTO SUNSET_FIRMALAR (ID, CARINO, ADI) VALUES (@p0, @p1, 'Logo''da yok')", n + 1, p + "X");
            var form = Open(Note(1), Note(2, ref1: 5), Note(3, customer: p + "X"));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;

            // The list of notes that cannot be posted is closed, then the question about the one
            // postable note of three is answered No, so nothing is posted.
            var seen = Click(form, "btnTransferToLogo", Dialogs.Close, Dialogs.No);

            Assert.StartsWith("InfoForm|", seen[0]);
            Assert.Contains($"{p}-2 numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: 5", seen[0]);
            Assert.Contains($"'{p}X' numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: {p}-3", seen[0]);
            Assert.Contains("1/3 adet irsaliye Logo'ya işlenebilir?", seen[1]);
            Assert.Equal(2, seen.Count);
            Assert.Null(Ref(1, 1));
        }

        [Fact]
        public void TransferToSecondFirm_PostsThere_AndComesBackToTheFirstFirm()
        {
            Logo(2);
            Template(2, "ToptanSatisIrsaliyesi");
            // CariAktarmi 1 without the e-dispatch box posts to the ini's firm 2, with CariAmber 3
            // as SOURCEINDEX.
            Ini.Write("SUNSET", "CariAktarmi", "1", SunsetParameters.INI_FILE_PATH);
            Ini.Write("SUNSET", "CariAmber", "3", SunsetParameters.INI_FILE_PATH);
            var form = Open(Note(1));

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("1 adet irsaliye Logo'ya işlendi", seen[1]);
            // Only STFICHEREF2 gets set, and firm 2 numbers the fiche p+"002" because p+"001" is
            // already used there.
            Assert.Null(Ref(1, 1));
            var fiche = Program.LogoContext.GetFirmContext(2).GetPeriodContext(1).STFICHE.ReferansIleBul(Ref(1, 2).Value);
            Assert.Equal((p + "002", (short)3), (fiche.FICHENO, fiche.SOURCEINDEX));
            // Firm 1 is the current Logo firm again after posting to firm 2.
            Assert.Equal((1, 1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber, (int)Program.CAPIFIRM.NR));
        }

        [Fact]
        public void TransferToBothFirms_PostsEach_AndComesBack()
        {
            Logo(1);
            Logo(2);
            Template(1, "EIrsaliye");
            Template(2, "ToptanSatisIrsaliyesi");
            Ini.Write("SUNSET", "CariAktarmi", "1", SunsetParameters.INI_FILE_PATH);
            var form = Open(Note(1));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;

            // Each firm's posting asks and reports separately, so there are four dialogs.
            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok, Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(4, seen.Count);
            Assert.Equal(p + "002", Program.PeriodContext.STFICHE.ReferansIleBul(Ref(1, 1).Value).FICHENO);
            Assert.Equal(p + "002", Program.LogoContext.GetFirmContext(2).GetPeriodContext(1).STFICHE.ReferansIleBul(Ref(1, 2).Value).FICHENO);
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
        }

        [Theory]
        [InlineData(1, "EIrsaliye")]
        [InlineData(2, "ToptanSatisIrsaliyesi")]
        public void Transfer_PostsANoteWithoutDriverIdOrFax_AndOneWithoutCustomer(int firm, string kind)
        {
            Logo(firm);
            Template(firm, kind);
            // Firm 1 posts as an e-dispatch, and firm 2 through the customer posting.
            Ini.Write("SUNSET", "CariAktarmi", firm == 2 ? "1" : "0", SunsetParameters.INI_FILE_PATH);
            // An empty FAX gives an empty post code, and a note without a driver id still posts
            // with no driver id number.
            Sql("UPDATE SUNSET_SANTIYELER SET FAX = '' WHERE ID = @p0", n);
            // The customer "YOK"+p is in neither SUNSET_FIRMALAR nor Logo. Unlike a Sunset
            // customer missing only in Logo, its note is still posted, with CLIENTREF and
            // SHIPINFOREF 0.
            string noDriver = Note(1), noCustomer = Note(2, customer: "YOK" + p);
            Sql("UPDATE SUNSET_IRSALIYELER SET SOFOR_ID = NULL WHERE ID = @p0", n + 1);
            var form = Open(noDriver, noCustomer);
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = firm == 1;

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("2 adet irsaliye Logo'ya işlendi", seen[1]);
            // Reads through a service over the chosen firm's period instead of Program's current
            // one.
            var dispatches = new Logo.Services.PeriodServiceContext(Program.LogoContext.GetFirmContext(firm).GetPeriodContext(1)).Dispatch;
            var withCard = dispatches.StokFisiBul(Ref(1, firm).Value, true, true, true, true, true, true, true);
            Assert.Equal(("", null), (withCard.SHIPINFO.POSTCODE, withCard.EINVOICEDET.DRIVERTCKNO1));
            var cardless = dispatches.StokFisiBul(Ref(2, firm).Value, false, false, false, false, false, false, false);
            Assert.Equal((0, 0), (cardless.CLIENTREF, cardless.SHIPINFOREF));
        }

        [Fact]
        public void Transfer_AFailingSecondFirmPosting_IsShown_AndTheFirstFirmIsBack()
        {
            Logo(1);
            Logo(2);
            Template(1, "EIrsaliye");
            Template(2, "ToptanSatisIrsaliyesi");
            Ini.Write("SUNSET", "CariAktarmi", "1", SunsetParameters.INI_FILE_PATH);
            // CariAmber "X" is not a number, so the firm-2 posting fails.
            Ini.Write("SUNSET", "CariAmber", "X", SunsetParameters.INI_FILE_PATH);
            var form = Open(Note(1));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;

            var seen = Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            // Three dialogs: the confirmation, the firm-1 result, and the error shown for firm 2.
            Assert.Equal(3, seen.Count);
            Assert.Contains("|Hata|", seen[2]);
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = false;
            // Posting to firm 2 alone lets the FormatException escape the click. Firm 1 is still
            // current afterwards, and nothing reached firm 2.
            Assert.Throws<FormatException>(() => Click(form, "btnTransferToLogo"));
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
            Assert.Null(Ref(1, 2));
        }

        [Fact]
        public void LogoFisNo_ShowsEachPostedNotesFicheNumber_OrSilinmis()
        {
            var first = Fiche(1, p + "A");
            var second = Fiche(2, p + "B");
            // The references 99999999 point to no fiche and show as Silinmiş.
            string posted = Note(1, ref1: first.LOGICALREF, ref2: second.LOGICALREF), deleted = Note(2, ref1: 99999999, ref2: 99999999), unposted = Note(3);
            var form = Open(posted, deleted, unposted);

            // The first button looks up STFICHEREF1 in firm 1, and the customer button STFICHEREF2
            // in firm 2.
            string shown = Assert.Single(Click(form, "btnLogoFisNoGoster"));
            string shownCari = Assert.Single(Click(form, "btnLogoFisNoGosterCari"));

            Assert.Contains($"İrsaliye No: {posted} → Logo Fiş No: {p}A", shown);
            Assert.Contains($"İrsaliye No: {deleted} → Logo Fiş No: Silinmiş", shown);
            Assert.DoesNotContain(unposted, shown);
            Assert.Contains($"İrsaliye No: {posted} → Logo Fiş No: {p}B", shownCari);
            Assert.Contains($"İrsaliye No: {deleted} → Logo Fiş No: Silinmiş", shownCari);
            form = Open(unposted);
            Assert.Contains("Logo'ya işlenen bir kayıt bulunmuyor", Assert.Single(Click(form, "btnLogoFisNoGoster")));
        }

        [Fact]
        public void Print_ShowsAPostedNoteAsTheEDispatchPage_AndRefusesAnUnpostedOne()
        {
            Logo(1);
            Template(1, "EIrsaliye");
            string posted = Note(1), unposted = Note(2);
            var form = Open(posted);
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
            // Posting first uses the template, whose p+"001" is taken, so the note becomes
            // p+"002".
            Click(form, "btnTransferToLogo", Dialogs.Yes, Dialogs.Ok);

            var seen = Click(form, "btnPrint");

            // The printed page is written to index.html in the program directory. It holds two
            // base64 PNG images and the concrete columns.
            Assert.StartsWith("FormViewXslt|", Assert.Single(seen));
            string html = File.ReadAllText(Path.Combine(ProgramFixture.Dir, "index.html"));
            Assert.Contains(p + "002", html);
            Assert.Contains("Şantiye " + p, html);
            Assert.Equal(2, html.Split(new[] { "data:image/png;base64," }, StringSplitOptions.None).Length - 1);
            Assert.Contains("<th>Beton Kodu</th>", html);
            Assert.Contains("<td>C30 BETON</td>", html);
            form = Open(unposted);
            Assert.Contains("İşlenmeyen irsaliyeler yazdırılamaz", Assert.Single(Click(form, "btnPrint")));
        }

        [Fact]
        public void WrongConnection_OpensTheSettings_WhichTestAndSaveTheConnection()
        {
            // A wrong password makes the list's constructor report the error and open
            // FormSunsetSettings.
            Ini.Write("DB", "Password", "yanlis", SunsetParameters.INI_FILE_PATH);

            var seen = Dialogs.Run(() => new FormSunsetDispatchList(), Dialogs.Ok, f =>
            {
                // The first OK tries the still-wrong connection and shows an error; after the fix,
                // the second OK saves it.
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                Ui.Field<TextEdit>(f, "tePassword").Text = "sa";
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            });

            Assert.Contains("Veritabanı ayarlarında hata var", seen[0]);
            Assert.StartsWith("FormSunsetSettings|", seen[1]);
            Assert.Contains("|Hata|", seen[2]);
            Assert.Contains("Veritabanı bilgileri kaydedildi", seen[3]);
            Assert.Equal(("sa", "SUNSET"), (Ini.Read("DB", "Password", "", SunsetParameters.INI_FILE_PATH), Ini.Read("DB", "InitialCatalog", "", SunsetParameters.INI_FILE_PATH)));
        }

        [Fact]
        public void Parameters_AreSavedToSunsetIni_AndReadBackByTheNextOpen()
        {
            // Firm 1's file holds EIrsaliye=n before the form opens. After choosing firm 2 and
            // saving, that entry is expected in firm 2's file.
            FicheNumber(1, "EIrsaliye", n);
            var form = Open();

            var seen = Click(form, "btnParametreler", f =>
            {
                Ui.Field<TextEdit>(f, "teTasiyiciKodu").Text = "T" + p;
                Ui.Field<ImageComboBoxEdit>(f, "cbCariEslestirmeLogo").SelectedIndex = 0;
                Ui.Field<CheckEdit>(f, "cbVeritabaniButonunuGizle").Checked = true;
                Ui.Field<CheckEdit>(f, "cboxCariAktarma").Checked = true;
                Ui.Field<TextEdit>(f, "teCariAmber").Text = "4";
                var firms = Ui.Field<ComboBoxEdit>(f, "cbFirm");
                firms.SelectedItem = firms.Properties.Items.Cast<L_CAPIFIRM>().Single(x => x.NR == 2);
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            });

            Assert.Contains("Parametreler kaydedildi", seen[1]);
            Assert.Equal(("T" + p, "0", "1", "1", "4"), (SunsetIni("TasiyiciKodu"), SunsetIni("CariHesapEslestirmeAlaniLogo"), SunsetIni("VeritabaniButonGizle"), SunsetIni("CariAktarmi"), SunsetIni("CariAmber")));
            // The Sunset firm becomes 2, while the program's Logo firm stays 1.
            Assert.Equal((2, 1), (SunsetParameters.FirmNumber, SunsetParameters.PeriodNumber));
            Assert.Contains("EIrsaliye=" + n, File.ReadAllLines(Path.Combine(ProgramFixture.Dir, "fiche_numbers_2_1.txt")));
            Assert.Equal((1, 1), (LogoDbSettings.FirmNumber, Program.FirmContext.FirmNumber));
            // New forms read the saved values back, and hiding the database button hides
            // btnSettings.
            var again = new FormParameters();
            Assert.Equal("T" + p, Ui.Field<TextEdit>(again, "teTasiyiciKodu").Text);
            Assert.Equal(0, Ui.Field<ImageComboBoxEdit>(again, "cbCariEslestirmeLogo").SelectedIndex);
            Assert.Equal(2, (int)((L_CAPIFIRM)Ui.Field<ComboBoxEdit>(again, "cbFirm").SelectedItem).NR);
            Assert.Equal(BarItemVisibility.Never, Ui.Field<BarItem>(new FormSunsetDispatchList(), "btnSettings").Visibility);
        }
    }
}
