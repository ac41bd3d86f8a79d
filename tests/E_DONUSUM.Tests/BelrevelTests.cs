/*
 * Drives the Belrevel dispatch-list module end to end through MainForm's button handler. Each test
 * seeds notes into the monthly END_PR tables of the BELREVEL database, along with customer, driver
 * and delivery-address rows, and adds matching Logo cards, items and number templates. It then
 * opens the list with Open and scripts its buttons. Dialogs.Run hands the answer actions to forms
 * in the order they open, so the answers must follow the module's sequence of messages. The
 * returned form texts are checked by index, index 0 being the list. The constructor resets the
 * static BelrevelParameters, and random numbers plus a three-letter prefix keep each test's rows
 * apart in the shared databases.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Grid;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Modules.Belrevel.Data;
using E_DONUSUM.Modules.Belrevel.Forms;
using E_DONUSUM.Modules.Belrevel.Models;
using E_DONUSUM.Utils;
using Logo.Models;
using Xunit;

namespace E_DONUSUM.Tests
{
    /// <summary>
    /// The Belrevel module as MainForm opens it, against the SQL stand-in's BELREVEL
    /// and LOGO databases. Each test makes its own notes in END_PR{month}{year} of this and the
    /// previous month, and its own Logo cards, items and number templates.
    /// </summary>
    [Collection("Program")]
    public class BelrevelTests
    {
        /// <summary>
        /// Shared by every instance; Next takes a lock on it because Random is not safe for
        /// concurrent calls.
        /// </summary>
        static readonly Random Random = new Random();
        static readonly DateTime Today = DateTime.Now.Date;
        static readonly string OperatorsFile = Path.Combine(ProgramFixture.Dir, "belrevel_operators.solretor");

        /// <summary>
        /// Six-digit ids. The recipe number doubles as the Logo item code and unit-set reference,
        /// and the customer number as the card code, so code matching (Kod) pairs the notes with
        /// the records LogoCards makes.
        /// </summary>
        readonly int _cust = Next(), _recipe = Next(), _driver = Next();
        /// <summary>
        /// Gives each note a distinct TIME, formatted as two digits: the first note gets "10:00",
        /// the sixth "10:05".
        /// </summary>
        int _minute;
        /// <summary>
        /// Three capital letters, each 'A' plus Next() % 26 (for example "KQZ"), tagging this
        /// test's names, codes and fiche numbers; it is also the card's EDINO.
        /// </summary>
        readonly string _p = new string(Enumerable.Range(0, 3).Select(_ => (char)('A' + Next() % 26)).ToArray());

        public BelrevelTests()
        {
            ProgramFixture.WriteSettings();
            // Logo setup must report no error before any Belrevel form opens.
            Assert.Null(Program.LogoBilgileriniAyarla());
            // Removes any saved module settings so the values set below are the ones the module
            // uses.
            File.Delete(Path.Combine(ProgramFixture.Dir, "belrevel.ini"));
            BelrevelParameters.DataSource = "127.0.0.1," + ProgramFixture.SqlPort;
            BelrevelParameters.UserID = "sa";
            BelrevelParameters.Password = "sa";
            BelrevelParameters.InitialCatalog = "BELREVEL";
            // Notes find Logo cards and items by code, which is why LogoCards uses _cust and
            // _recipe as codes.
            BelrevelParameters.CariHesapEslestirmeAlani = BelrevelCariHesapEslestirmeAlani.Kod;
            BelrevelParameters.MalzemeEslestirmeAlani = BelrevelMalzemeEslestirmeAlani.Kod;
            // Tax number the e-dispatch test expects inside the square code's VKN element.
            BelrevelParameters.FirmaVergiNo = "1234567890";
            // The operator name that the print and parameters tests read back.
            BelrevelParameters.Operator = "OPERATÖR " + _p;
            // Firm 2 is where the tests expect the cari transfer (DESC7) to write its wholesale
            // dispatch.
            BelrevelParameters.FirmNumber = 2;
            BelrevelParameters.PeriodNumber = 1;
            // Customer row whose name equals the CUST_NAME that Note writes.
            Sql("INSERT INTO END_CUSTOMER (NUMBER, NAME) VALUES (@p0, @p1)", _cust, "MÜŞTERİ " + _p);
            // The e-dispatch test expects GSM as the driver's TC number, and first name and
            // surname split from the note's DRIV_NAME.
            Sql("INSERT INTO END_DRIVER (NUMBER, NAME, CODE, GSM) VALUES (@p0, 'ALİ', 'KAYA', '12345678901')", _driver);
        }

        static int Next()
        {
            // Range is 100000 to 999998, since the upper bound is exclusive.
            lock (Random) return Random.Next(100000, 999999);
        }

        /// <summary>
        /// Every helper here targets the BELREVEL database; LOGO is reached through Program's
        /// contexts.
        /// </summary>
        static void Sql(string sql, params object[] args) => Db.Run("BELREVEL", sql, args);

        /// <summary>
        /// Null when Db.Run returns null, otherwise its value as text, so counts compare as "0".
        /// </summary>
        static string Scalar(string sql, params object[] args) => Db.Run("BELREVEL", sql, args)?.ToString();

        /// <summary>
        /// Month is not zero-padded: March 2026 gives END_PR32026, November 2026 gives
        /// END_PR112026.
        /// </summary>
        static string Table(DateTime day) => $"END_PR{day.Month}{day.Year}";

        /// <summary>A note of the customer, recipe and driver of this test, on day.</summary>
        int Note(DateTime day, string address = null, string desc8 = "", string desc7 = "", int? cust = null, int? recipe = null)
        {
            // Creates the month's table on first use with the columns the list and transfer read.
            // DESC7 and DESC8 are where the tests expect the cari and e-dispatch Logo references
            // to land.
            if (Scalar("SELECT COUNT(*) FROM sys.tables WHERE name = @p0", Table(day)) == "0")
                Sql($"CREATE TABLE {Table(day)} (NUMBER int NOT NULL PRIMARY KEY, DATE nvarchar(40), DAY int, MONTH int, YEAR int, TIME nvarchar(40), " +
                    "DELIV_TYPE nvarchar(40), RECIPE int, RECIPE_NAME nvarchar(64), RECIPE_CODE nvarchar(24), CUST_NO int, CUST_NAME nvarchar(120), CUST_SITE nvarchar(40), " +
                    "CUST_AREA nvarchar(40), CUST_DELIV_ADDR nvarchar(140), DRIV_NO int, DRIV_NAME nvarchar(120), TRUCK_L_T nvarchar(100), P_DRIV_PUMP_LICENSE_TAG nvarchar(40), " +
                    "GRD nvarchar(24), WCR nvarchar(24), QUANTITY real, DESC7 nvarchar(40), DESC8 nvarchar(40))");
            // Random NUMBER, the primary key the tests select rows by.
            int number = Next();
            // Argument index maps to @pN: @p12 is the time and @p10/@p11 are DESC7/DESC8. A null
            // address is sent as DBNull so CUST_DELIV_ADDR is NULL. QUANTITY 8.5 and plate '06 ABC
            // 123' are the values the fiche assertions expect.
            Sql($"INSERT INTO {Table(day)} (NUMBER, DATE, DAY, MONTH, YEAR, TIME, DELIV_TYPE, RECIPE, RECIPE_NAME, RECIPE_CODE, CUST_NO, CUST_NAME, CUST_SITE, CUST_AREA, " +
                "CUST_DELIV_ADDR, DRIV_NO, DRIV_NAME, TRUCK_L_T, P_DRIV_PUMP_LICENSE_TAG, GRD, WCR, QUANTITY, DESC7, DESC8) " +
                "VALUES (@p0, @p1, @p2, @p3, @p4, @p12, 'POMPALI', @p5, 'C30 BETON', 'C30', @p6, @p7, 'ÇANKAYA', 'ANKARA', @p8, @p9, 'ALİ VELİ KAYA', '06 ABC 123', " +
                "'06 PMP 1', 'C30/37', '0,50', 8.5, @p10, @p11)",
                number, day.ToString("dd.MM.yyyy"), day.Day, day.Month, day.Year, recipe ?? _recipe, cust ?? _cust, "MÜŞTERİ " + _p, (object)address ?? DBNull.Value, _driver, desc7, desc8, $"10:{_minute++:00}");
            return number;
        }

        /// <summary>The END_DELA row that gives address's ship-to code.</summary>
        void Dela(string address) => Sql("INSERT INTO END_DELA (NUMBER, CUST_NUMBER, ADDRESS, TEL, FAX) VALUES (@p0, @p1, @p2, '3120000000', '06100-0')", Next(), _cust, address);

        /// <summary>Card, item and main unit of this test in firm nr; the card's LOGICALREF.</summary>
        int LogoCards(int nr)
        {
            // Each insert below goes into firm nr's tables.
            var firm = Program.LogoContext.GetFirmContext(nr);
            // Unit set keyed by the recipe number so the item below can point at it; it is the
            // main unit.
            firm.UNITSETL.Ekle(new LG_FFF_UNITSETL { UNITSETREF = _recipe, CODE = "M3", NAME = "METREKÜP", GLOBALCODE = "MTQ", MAINUNIT = 1 });
            firm.ITEMS.Ekle(new LG_FFF_ITEMS { CODE = _recipe.ToString(), NAME = "C30 BETON " + _p, UNITSETREF = _recipe, VAT = 20 });
            // ACCEPTEINV 1 marks the customer as an e-document receiver.
            var card = new LG_FFF_CLCARD { CODE = _cust.ToString(), DEFINITION_ = "MÜŞTERİ " + _p, EDINO = _p, ACCEPTEINV = 1, CITY = "ANKARA", COUNTRY = "TÜRKİYE" };
            firm.CLCARD.Ekle(card);
            // Read after Ekle; tests compare it with the fiche's CLIENTREF.
            return card.LOGICALREF;
        }

        /// <summary>A number template of firm nr; the FicheNumbers property of that firm's period 1 points at it.</summary>
        L_LDOCNUM Template(int nr, string property, string first, string last)
        {
            // Effective from 2020 to 2099, so it covers today. With FIRSTNUM "ABC000000001" and
            // LASTASGND "ABC000000000", the tests expect the first fiche to be ...001 and
            // LASTASGND to reach ...002 after two.
            var template = new L_LDOCNUM { FIRMNR = (short)nr, DOCTYP = 4, FIRSTNUM = first, LASTASGND = last, EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            Program.LogoContext.LDOCNUM.Ekle(template);
            // Overwrites the firm's whole fiche_numbers file, so only this one property is set for
            // that firm afterwards.
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, $"fiche_numbers_{nr}_1.txt"), $"[FICHE]\n{property}={template.LOGICALREF}\n");
            return template;
        }

        /// <summary>
        /// Opens the list as MainForm's Belrevel button does and runs drive on it; the forms that
        /// open meanwhile get the answers. Returns every form seen, the list first.
        /// </summary>
        static List<string> Open(Action<FormBelrevelDispatchList> drive, params Action<Form>[] answers)
        {
            // Catching in the callback lets f.Close still run, so the modal list closes and
            // Dialogs.Run returns before the failure is rethrown.
            Exception error = null;
            var main = new MainForm();
            Action<Form> first = f =>
            {
                try { drive((FormBelrevelDispatchList)f); }
                catch (Exception e) { error = e; }
                f.Close();
            };
            // The list is the first form opened, so first receives it; the answers then go to
            // later forms in order.
            var seen = Dialogs.Run(() => Ui.Handler(main, "btnModulBelrevelAktarim_ItemClick"), new[] { first }.Concat(answers).ToArray());
            // Rethrown with the original as InnerException so the assertion failure's message
            // reaches the test runner.
            if (error != null) throw new Exception(error.Message, error);
            return seen;
        }

        /// <summary>
        /// The private grid view of the list form, reached by field name.
        /// </summary>
        static GridView Grid(FormBelrevelDispatchList form) => Ui.Field<GridView>(form, "gridView1");

        /// <summary>
        /// Rows in grid display order, cast to the PR model the list binds.
        /// </summary>
        static List<PR> Rows(FormBelrevelDispatchList form) => Enumerable.Range(0, Grid(form).RowCount).Select(i => (PR)Grid(form).GetRow(i)).ToList();

        static void Select(FormBelrevelDispatchList form, params int[] numbers)
        {
            var grid = Grid(form);
            // Clears earlier selections so only the given notes end up selected.
            grid.ClearSelection();
            for (int i = 0; i < grid.RowCount; i++)
                if (numbers.Contains(((PR)grid.GetRow(i)).NUMBER)) grid.SelectRow(i);
            // Fails if any requested note is not on the grid, for example one filtered out by the
            // hide boxes.
            Assert.Equal(numbers.Length, grid.GetSelectedRows().Length);
        }

        /// <summary>Listele with the filter dialog answered: the dates and the two hide boxes.</summary>
        static Action<Form> Filter(DateTime? start, DateTime? end, bool hidePosted, bool hideCari) => f =>
        {
            // A null date is how the refusal of empty dates is triggered.
            Ui.Field<DateEdit>(f, "deStartDate").EditValue = start;
            Ui.Field<DateEdit>(f, "deEndDate").EditValue = end;
            // Hides notes already posted as e-dispatch (DESC8).
            Ui.Field<CheckEdit>(f, "ceIslenenleriGosterme").Checked = hidePosted;
            // Hides notes already posted to the second firm (DESC7).
            Ui.Field<CheckEdit>(f, "cbIslenenCariGosterme").Checked = hideCari;
            Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
            // If validation refused OK, the dialog is closed here so the flow goes on; the refusal
            // message itself is answered by a later action.
            if (f.DialogResult != DialogResult.OK) f.Close();
        };

        /// <summary>
        /// The reference text stored in DESC8 or DESC7 is parsed and looked up in firm nr, period
        /// 1.
        /// </summary>
        static LG_FFF_PP_STFICHE Fiche(int nr, string reference) =>
            Program.LogoContext.GetFirmContext(nr).GetPeriodContext(1).STFICHE.ReferansIleBul(int.Parse(reference));

        [Fact]
        public void Listele_SpansTwoMonths_HidesPostedWhenAsked_RefusesEmptyDates()
        {
            var lastMonth = Today.AddMonths(-1);
            // A previous-month note, and three of today: a plain one, one with DESC8 "1" and one
            // with DESC7 "1".
            int old = Note(lastMonth), today = Note(Today), posted = Note(Today, desc8: "1"), cari = Note(Today, desc7: "1");
            List<PR> first = null, all = null, unposted = null, again = null;
            var seen = Open(form =>
            {
                first = Rows(form);
                Ui.Handler(form, "btnList_ItemClick");
                all = Rows(form);
                Ui.Handler(form, "btnList_ItemClick");
                unposted = Rows(form);
                Ui.Handler(form, "btnList_ItemClick");
                Ui.Handler(form, "btnYenile_ItemClick");
                again = Rows(form);
            }, Filter(lastMonth, Today, false, false), Filter(lastMonth, Today, true, true), Filter(null, Today, false, false), Dialogs.Ok);

            // The list, the three filter dialogs and the required-date warning.
            Assert.Equal(5, seen.Count);
            Assert.Contains("Tarih alanları gereklidir", seen[4]);
            var mine = new[] { old, today, posted, cari };
            string Numbers(List<PR> rows) => string.Join(" ", rows.Select(x => x.NUMBER).Where(mine.Contains).OrderBy(x => x));
            // Before any filter the list holds only today's notes without DESC8: posted is hidden
            // while cari still shows.
            Assert.Equal(string.Join(" ", new[] { today, cari }.OrderBy(x => x)), Numbers(first));
            Assert.Equal(string.Join(" ", mine.OrderBy(x => x)), Numbers(all));
            // The previous month's table is read before this month's, so old comes first.
            Assert.Equal(old, all.Select(x => x.NUMBER).First(mine.Contains));
            // Both hide boxes drop posted and cari.
            Assert.Equal(string.Join(" ", new[] { old, today }.OrderBy(x => x)), Numbers(unposted));
            // The third filter was refused, so Yenile repeats the second one and yields the same
            // rows.
            Assert.Equal(unposted.Select(x => x.NUMBER), again.Select(x => x.NUMBER));
            Assert.Equal("ALİ VELİ KAYA", all.Single(x => x.NUMBER == old).DRIV_NAME);
        }

        [Fact]
        public void Aktar_EDispatch_BuildsFicheLineDriverAddressAndSquareCode_AndMarksDesc8()
        {
            int card = LogoCards(1);
            // Ship info whose NAME equals found's address, so that note uses this existing
            // ship-to.
            Program.FirmContext.SHIPINFO.Ekle(new LG_FFF_SHIPINFO { CLIENTREF = card, CODE = "M" + _p, NAME = "MERKEZ " + _p, TITLE = "MERKEZ " + _p });
            string longAddress = "UZUN ADRES BAŞLIĞI YİRMİ DÖRT " + _p;
            // Address with no ship info, so the tests expect its ship-to to be built from this
            // END_DELA row.
            Dela("YENİ " + _p);
            // This title is 33 characters ("UZUN ADRES BAŞLIĞI YİRMİ DÖRT " is 30, plus the
            // prefix), over the 24 allowed, so its note is rejected.
            Dela(longAddress);
            var template = Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            int found = Note(Today, "MERKEZ " + _p), fromDela = Note(Today, "YENİ " + _p), tooLong = Note(Today, longAddress);

            var seen = Open(form =>
            {
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                Select(form, found, fromDela, tooLong);
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                // The grid row shows the same DESC8 the transfer wrote to the table.
                Assert.Equal(Scalar($"SELECT DESC8 FROM {Table(Today)} WHERE NUMBER = @p0", found), Rows(form).Single(x => x.NUMBER == found).DESC8);
            }, Dialogs.Close, Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("adres başlığı 24 karakteri geçmemelidir. Adres başlığı: " + longAddress, seen[1]);
            Assert.Contains("2/3 adet irsaliye Logo'ya işlenebilir?", seen[2]);
            Assert.Contains("2 adet irsaliye Logo'ya işlendi", seen[3]);
            // The rejected note keeps an empty DESC8.
            Assert.Equal("", Scalar($"SELECT DESC8 FROM {Table(Today)} WHERE NUMBER = @p0", tooLong));

            // DESC8 holds the new fiche's LOGICALREF; the flags load its linked details.
            var first = Program.PeriodServiceContext.Dispatch.StokFisiBul(int.Parse(Scalar($"SELECT DESC8 FROM {Table(Today)} WHERE NUMBER = @p0", found)), true, true, true, true, true, true, true);
            Assert.Equal(_p + "000000001", first.FICHENO);
            Assert.Equal(STFICHE_TRCODE.E_Despatch_Voucher, first.TRCODE);
            Assert.Equal(1, first.EDESPATCH);
            Assert.Equal(card, first.CLIENTREF);
            Assert.Equal("MERKEZ " + _p, first.SHIPINFO.NAME);
            Assert.Equal(new[] { "ALİ VELİ", "KAYA", "12345678901", "06 ABC 123" },
                new[] { first.EINVOICEDET.DRIVERNAME1, first.EINVOICEDET.DRIVERSURNAME1, first.EINVOICEDET.DRIVERTCKNO1, first.EINVOICEDET.PLATENUM1 });
            Assert.Equal(8.5, Assert.Single(first.STLINES).AMOUNT);
            Assert.Equal(_recipe.ToString(), first.STLINES[0].ITEMS.CODE);
            // The square code is UTF-8 XML stored in the fiche's detail data.
            var squareCode = Encoding.UTF8.GetString(first.DetayliBilgi.LDATA);
            Assert.Contains("<VKN>1234567890</VKN><IRSALIYENO>" + first.FICHENO + "</IRSALIYENO>", squareCode);
            Assert.Contains("<PLAKA>06 ABC 123</PLAKA>", squareCode);

            var second = Program.PeriodServiceContext.Dispatch.StokFisiBul(int.Parse(Scalar($"SELECT DESC8 FROM {Table(Today)} WHERE NUMBER = @p0", fromDela)), false, false, false, false, true, false, false);
            Assert.Equal(_p + "000000002", second.FICHENO);
            // Expected ship-to from END_DELA: code and name are the address, TCKNO is TEL,
            // POSTCODE is FAX before the dash, then city and town.
            Assert.Equal(new[] { "YENİ " + _p, "YENİ " + _p, "3120000000", "06100", "ANKARA", "ÇANKAYA" },
                new[] { second.SHIPINFO.CODE, second.SHIPINFO.NAME, second.SHIPINFO.TCKNO, second.SHIPINFO.POSTCODE, second.SHIPINFO.CITY, second.SHIPINFO.TOWN });
            // The template's LASTASGND moves to the last number used.
            Assert.Equal(_p + "000000002", Program.LogoContext.LDOCNUM.ReferansIleBul(template.LOGICALREF).LASTASGND);
        }

        [Fact]
        public void Aktar_Both_EDispatchInFirstFirm_ThenSecondFirmWithDesc7_AndBackOnTheFirst()
        {
            LogoCards(1);
            LogoCards(2);
            Dela("ŞANTİYE " + _p);
            Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            Template(2, "ToptanSatisIrsaliyesi", _p + "000000001", _p + "000000001");
            // Turns on the second pass that writes a wholesale dispatch in firm FirmNumber (2) and
            // stores its reference in DESC7.
            BelrevelParameters.CariAktarmi = true;
            int note = Note(Today, "ŞANTİYE " + _p);

            var seen = Open(form =>
            {
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                Select(form, note);
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
            }, Dialogs.Yes, Dialogs.Ok, Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(5, seen.Count);
            Assert.Contains("1 adet irsaliye Logo'ya işlendi", seen[4]);
            var eDispatch = Fiche(1, Scalar($"SELECT DESC8 FROM {Table(Today)} WHERE NUMBER = @p0", note));
            // The wholesale dispatch is looked up in firm 2 by DESC7.
            var wholesale = Fiche(2, Scalar($"SELECT DESC7 FROM {Table(Today)} WHERE NUMBER = @p0", note));
            Assert.Equal(_p + "000000001", eDispatch.FICHENO);
            Assert.Equal(_p + "000000001", wholesale.FICHENO);
            Assert.Equal("ŞANTİYE " + _p, Program.LogoContext.GetFirmContext(2).SHIPINFO.ReferansIleBul(wholesale.SHIPINFOREF).CODE);
            // After the firm-2 pass, the current firm is back to 1 in CAPIFIRM, FirmContext and
            // LogoDbSettings.
            Assert.Equal(1, (int)Program.CAPIFIRM.NR);
            Assert.Equal(1, Program.FirmContext.FirmNumber);
            Assert.Equal(1, LogoDbSettings.FirmNumber);
        }

        [Fact]
        public void LogoFisNoGoster_ShowsTheFicheOfDesc8_AndCariTheSecondFirmsOfDesc7()
        {
            // Fiches inserted directly, one in each firm, so DESC8 and DESC7 can point at real
            // references.
            var inFirst = new LG_FFF_PP_STFICHE { FICHENO = _p + "-1", DATE_ = Today, GUID = Guid.NewGuid().ToString() };
            var inSecond = new LG_FFF_PP_STFICHE { FICHENO = _p + "-2", DATE_ = Today, GUID = Guid.NewGuid().ToString() };
            Program.PeriodContext.STFICHE.Ekle(inFirst);
            Program.LogoContext.GetFirmContext(2).GetPeriodContext(1).STFICHE.Ekle(inSecond);
            // deleted points at a reference with no fiche, which the tests expect to be shown as
            // "Silinmiş".
            int posted = Note(Today, desc8: inFirst.LOGICALREF.ToString()), deleted = Note(Today, desc8: "999999999");
            int cari = Note(Today, desc7: inSecond.LOGICALREF.ToString()), none = Note(Today);

            var seen = Open(form =>
            {
                Ui.Handler(form, "btnList_ItemClick");
                // none has no DESC8, so it is left out of the message.
                Select(form, posted, deleted, none);
                Ui.Handler(form, "btnLogoFisNoGoster_ItemClick");
                // The cari button resolves DESC7 in the second firm; posted has no DESC7, so cari
                // is the last line.
                Select(form, cari, posted);
                Ui.Handler(form, "btnLogoFisNoGosterCari_ItemClick");
                // Only an unposted note is selected, which yields the "nothing posted" message.
                Select(form, none);
                Ui.Handler(form, "btnLogoFisNoGoster_ItemClick");
            }, Filter(Today, Today, false, false));

            Assert.Contains($"İrsaliye No: {posted} → Logo Fiş No: {_p}-1", seen[2]);
            Assert.Contains($"İrsaliye No: {deleted} → Logo Fiş No: Silinmiş", seen[2]);
            Assert.DoesNotContain($"İrsaliye No: {none} ", seen[2]);
            Assert.EndsWith($"İrsaliye No: {cari} → Logo Fiş No: {_p}-2", seen[3]);
            Assert.Contains("Seçili irsaliyeler içinde Logo'ya işlenen bir kayıt bulunmuyor", seen[4]);
        }

        [Fact]
        public void Yazdir_ShowsOnePostedNoteAsTheEDispatchPage_WithTheOperator()
        {
            int card = LogoCards(1);
            Program.FirmContext.SHIPINFO.Ekle(new LG_FFF_SHIPINFO { CLIENTREF = card, CODE = "M" + _p, NAME = "MERKEZ " + _p, TITLE = "MERKEZ " + _p, ADDR1 = "ETİMESGUT" });
            Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            int note = Note(Today, "MERKEZ " + _p), other = Note(Today);

            var seen = Open(form =>
            {
                Select(form, note, other);
                // Two rows are selected, which is refused because printing needs exactly one.
                Ui.Handler(form, "btnPrint_ItemClick");
                Select(form, note);
                // One row, but not yet posted, which is refused too.
                Ui.Handler(form, "btnPrint_ItemClick");
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                // Posting first lets the third print open the FormViewXslt viewer, seen[5].
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                Ui.Handler(form, "btnPrint_ItemClick");
            }, Dialogs.Ok, Dialogs.Ok, Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("1 adet satır seçili olmalıdır", seen[1]);
            Assert.Contains("İşlenmeyen irsaliyeler yazdırılamaz", seen[2]);
            Assert.StartsWith("FormViewXslt|", seen[5]);
            // Printing leaves eirsaliye.xml under moduller/eirsaliye and index.html in the program
            // directory, which the assertions read.
            var xml = File.ReadAllText(Path.Combine(ProgramFixture.Dir, "moduller", "eirsaliye", "eirsaliye.xml"));
            Assert.Contains("beton_barcode.png", xml);
            var html = File.ReadAllText(Path.Combine(ProgramFixture.Dir, "index.html"));
            Assert.Contains(_p + "000000001", html);
            Assert.Contains("MERKEZ " + _p, html);
            Assert.Matches(@"<th>Operatör</th>\s*<td>OPERATÖR " + _p + "</td>", html);
            Assert.Matches(@"<th>Şoför</th>\s*<td>ALİ VELİ KAYA</td>", html);
        }

        [Fact]
        public void VeritabaniAyarlari_TestsTheConnection_ThenSavesBelrevelIni()
        {
            // With an empty catalog, the database has to be picked from the loaded list.
            BelrevelParameters.InitialCatalog = "";
            string shown = null;
            var seen = Open(form => Ui.Handler(form, "btnSettings_ItemClick"), f =>
            {
                shown = Ui.Field<TextEdit>(f, "teDataSource").Text;
                // A wrong password makes OK show a login error (seen[2]) instead of saving.
                Ui.Field<TextEdit>(f, "tePassword").Text = "yanlis";
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                Ui.Field<TextEdit>(f, "tePassword").Text = "sa";
                Ui.Field<SimpleButton>(f, "btnLoadDatabases").PerformClick();
                Ui.Field<ComboBoxEdit>(f, "cbBelrevelDatabase").SelectedItem = "BELREVEL";
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            }, Dialogs.Ok, Dialogs.Ok);

            Assert.Equal("127.0.0.1," + ProgramFixture.SqlPort, shown);
            Assert.StartsWith("MessageBoxForm|Hata|Login failed", seen[2]);
            Assert.Contains("Veritabanı bilgileri kaydedildi", seen[3]);
            // Saving applies the chosen values to BelrevelParameters.
            Assert.Equal("BELREVEL", BelrevelParameters.InitialCatalog);
            Assert.Equal("sa", BelrevelParameters.Password);
        }

        [Fact]
        public void Parametreler_SavesBelrevelIni_TheOperatorList_AndCopiesTheTemplatesToTheSecondFirm()
        {
            // Starting from firm 1 makes choosing firm 2 a real change.
            BelrevelParameters.FirmNumber = 1;
            // Pre-seeded operator list; the new operator is expected to be appended after it.
            File.WriteAllLines(OperatorsFile, new[] { "ESKİ OPERATÖR" });
            var template = Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            // Removing firm 2's file makes saving copy firm 1's templates there.
            File.Delete(Path.Combine(ProgramFixture.Dir, "fiche_numbers_2_1.txt"));
            string shownOperator = null;

            var seen = Open(form => Ui.Handler(form, "btnParametreler_ItemClick"), f =>
            {
                // The combo opens with the current operator.
                shownOperator = Ui.Field<ComboBoxEdit>(f, "cbOperator").Text;
                var firm = Ui.Field<ComboBoxEdit>(f, "cbFirm");
                firm.SelectedItem = firm.Properties.Items.Cast<L_CAPIFIRM>().Single(x => x.NR == 2);
                Ui.Field<ComboBoxEdit>(f, "cbOperator").Text = "YENİ OPERATÖR " + _p;
                Ui.Field<CheckEdit>(f, "cboxCariAktarma").Checked = true;
                Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
                f.Close();
            }, Dialogs.Ok);

            Assert.Contains("Parametreler kaydedildi", seen[2]);
            Assert.Equal("OPERATÖR " + _p, shownOperator);
            Assert.Equal(new[] { "ESKİ OPERATÖR", "YENİ OPERATÖR " + _p }, File.ReadAllLines(OperatorsFile));
            Assert.Equal("YENİ OPERATÖR " + _p, BelrevelParameters.Operator);
            Assert.True(BelrevelParameters.CariAktarmi);
            Assert.Equal(new[] { 2, 1 }, new[] { BelrevelParameters.FirmNumber, BelrevelParameters.PeriodNumber });
            Assert.Contains("EIrsaliye=" + template.LOGICALREF, File.ReadAllLines(Path.Combine(ProgramFixture.Dir, "fiche_numbers_2_1.txt")));
            Assert.Equal(1, (int)Program.CAPIFIRM.NR);
            Assert.Equal(1, LogoDbSettings.FirmNumber);
            // Adds period 2 to firm 2; a fresh parameters form still selects period 1. The row is
            // removed in finally so other tests see the periods unchanged.
            Db.Run("LOGO", "INSERT INTO L_CAPIPERIOD (NR, FIRMNR, BEGDATE, ENDDATE) VALUES (2, 2, '2027-01-01', '2027-12-31')");
            try
            {
                Assert.Equal(1, ((L_CAPIPERIOD)new FormBelrevelParameters().cbPeriod.SelectedItem).NR);
            }
            finally
            {
                Db.Run("LOGO", "DELETE FROM L_CAPIPERIOD WHERE FIRMNR = 2 AND NR = 2");
            }
        }

        [Fact]
        public void Aktar_AFailingSecondFirmTransfer_IsShown_AndTheFirstFirmIsBack()
        {
            LogoCards(1);
            LogoCards(2);
            Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            Template(2, "ToptanSatisIrsaliyesi", _p + "000000001", _p + "000000001");
            BelrevelParameters.CariAktarmi = true;
            // With this value the tests expect the firm-2 pass to fail with a FormatException.
            BelrevelParameters.CariAmber = "X";
            int note = Note(Today);
            Exception thrown = null;

            var seen = Open(form =>
            {
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                Select(form, note);
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                // The failed firm-2 pass has already put firm 1 back.
                Assert.Equal(1, LogoDbSettings.FirmNumber);
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = false;
                // Recorded so drive goes on and the list still closes.
                thrown = Record.Exception(() => Ui.Handler(form, "btnTransferToLogo_ItemClick"));
            }, Dialogs.Yes, Dialogs.Ok);

            Assert.Equal(4, seen.Count);
            Assert.Contains("|Hata|", seen[3]);
            Assert.IsType<FormatException>(thrown.InnerException);
            Assert.Equal(1, Program.FirmContext.FirmNumber);
            Assert.Equal(1, LogoDbSettings.FirmNumber);
            // The failed pass writes no DESC7.
            Assert.Equal("", Scalar($"SELECT DESC7 FROM {Table(Today)} WHERE NUMBER = @p0", note));
        }

        [Fact]
        public void Aktar_WantsAModeASelectionAndATemplateThatFollowsTheFiches()
        {
            LogoCards(1);
            var stale = new LG_FFF_PP_STFICHE { TRCODE = STFICHE_TRCODE.E_Despatch_Voucher, FICHENO = _p + "000000005", DATE_ = Today, GUID = Guid.NewGuid().ToString() };
            int note = Note(Today);
            // Template reference 0 matches no template, which gives the "not found" message and
            // opens SettingsForm.
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, "fiche_numbers_1_1.txt"), "[FICHE]\nEIrsaliye=0\n");
            LG_FFF_PP_STFICHE made = null;

            var seen = Open(form =>
            {
                // Neither mode is checked, so the mode warning comes first.
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                Grid(form).ClearSelection();
                // No rows selected gives seen[2].
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                Select(form, note);
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                // LASTASGND ...005 names a fiche that does not exist yet, so the transfer stops
                // with seen[5].
                Template(1, "EIrsaliye", _p + "000000001", _p + "000000005");
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                Program.PeriodContext.STFICHE.Ekle(stale);
                // With fiche ...005 present, the transfer goes ahead (Yes, Ok) and numbers the new
                // one ...006.
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
                made = Fiche(1, Rows(form).Single(x => x.NUMBER == note).DESC8);
            }, Dialogs.Ok, Dialogs.Ok, Dialogs.Ok, Dialogs.Close, Dialogs.Ok, Dialogs.Yes, Dialogs.Ok);

            Assert.Contains("E-Irsaliye ya da Cari işlenmesine işaret ediniz", seen[1]);
            Assert.Contains("İrsaliye seçmelisiniz", seen[2]);
            Assert.Contains("E-İrsaliye numara şablonu bulunamadı", seen[3]);
            Assert.StartsWith("SettingsForm|", seen[4]);
            Assert.Contains($"('{_p}000000005') ile bir kayıt bulunamadı", seen[5]);
            Assert.Equal(_p + "000000006", made.FICHENO);
        }

        [Fact]
        public void Aktar_ListsTheNotesItCannotMatch_AndWritesNothing()
        {
            LogoCards(1);
            Template(1, "EIrsaliye", _p + "000000001", _p + "000000000");
            // A customer and a recipe that have no Logo record, an address with neither ship info
            // nor END_DELA, and an already posted note.
            int noCard = Note(Today, cust: Next()), noItem = Note(Today, recipe: Next()), noAddress = Note(Today, "BİLİNMEYEN " + _p), posted = Note(Today, desc8: "1");

            var seen = Open(form =>
            {
                Ui.Handler(form, "btnList_ItemClick");
                Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = true;
                Select(form, noCard, noItem, noAddress, posted);
                Ui.Handler(form, "btnTransferToLogo_ItemClick");
            }, Filter(Today, Today, false, false), Dialogs.Close, Dialogs.Ok);

            Assert.Contains("numaralı cari için Logo'da eşleşme bulunamadı. İrsaliye No: " + noCard, seen[2]);
            Assert.Contains("kodunda bir malzeme bulunamadı. İrsaliye No: " + noItem, seen[2]);
            Assert.Contains($"'MÜŞTERİ {_p}' carisi için sevk adresi tanımı bulunamadı", seen[2]);
            Assert.Contains(posted + " numaralı irsaliye zaten Logo'ya işlenmiş. Logo Referansı: 1", seen[2]);
            Assert.Contains("Seçilenler arasında işlenebilecek irsaliye bulunmuyor", seen[3]);
            // None of the three unmatched notes got a DESC8.
            Assert.Equal("0", Scalar($"SELECT COUNT(*) FROM {Table(Today)} WHERE DESC8 <> '' AND NUMBER IN (@p0, @p1, @p2)", noCard, noItem, noAddress));
        }

        [Fact]
        public void ListDates_AreSplitIntoMonths_IncludingAnEndOnTheFirst()
        {
            string Slices(DateTime start, DateTime end) => string.Join(" ", new BelrevelDispatchListOptions { StartDate = start, EndDate = end }
                .GetDates().Select(x => $"{x.Year}/{x.Month}:{x.StartDay}-{x.EndDay}"));

            // 15 January to 10 March gives three month slices; February 2026 ends on the 28th.
            Assert.Equal("2026/1:15-31 2026/2:1-28 2026/3:1-10", Slices(new DateTime(2026, 1, 15), new DateTime(2026, 3, 10)));
            // An end on the first of a month still gives a one-day slice, 1-1.
            Assert.Equal("2026/12:20-31 2027/1:1-1", Slices(new DateTime(2026, 12, 20), new DateTime(2027, 1, 1)));
            Assert.Equal("2026/5:7-7", Slices(new DateTime(2026, 5, 7), new DateTime(2026, 5, 7)));
            // A start after the end gives no slices.
            Assert.Equal("", Slices(new DateTime(2026, 5, 8), new DateTime(2026, 5, 7)));
        }

        [Fact]
        public void WrongConnection_WarnsAndOpensTheSettings()
        {
            // A wrong password makes the module warn, open its database settings, then open the
            // list anyway.
            BelrevelParameters.Password = "yanlis";

            var seen = Dialogs.Run(() => Ui.Handler(new MainForm(), "btnModulBelrevelAktarim_ItemClick"), Dialogs.Ok, Dialogs.Close, Dialogs.Close);

            Assert.Contains("Veritabanı ayarlarında hata var", seen[0]);
            Assert.StartsWith("FormBelrevelDbSettings|", seen[1]);
            Assert.StartsWith("FormBelrevelDispatchList|", seen[2]);
        }
    }
}
