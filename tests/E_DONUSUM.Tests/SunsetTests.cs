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
    /// The Sunset module (jobs 23-29): FormSunsetDispatchList as MainForm opens it, over the SQL
    /// stand-in's SUNSET and LOGO databases. Each test makes its own customer, site, driver, recipe
    /// and notes (dated today), and the matching Logo card, item and main unit.
    /// </summary>
    [Collection("Program")]
    public class SunsetTests : IDisposable
    {
        static readonly Random Random = new Random();
        static readonly string SunsetSql = $"Data Source=127.0.0.1,{ProgramFixture.SqlPort};Initial Catalog=SUNSET;User ID=sa;Password=sa";
        readonly int n = Random.Next(1000, 200000) * 10;
        readonly string p;

        public SunsetTests()
        {
            p = "S" + n;
            File.WriteAllText(SunsetParameters.INI_FILE_PATH, $"[DB]\nDataSource=127.0.0.1,{ProgramFixture.SqlPort}\nUserID=sa\nPassword=sa\nInitialCatalog=SUNSET\nFirmNumber=2\nPeriodNumber=1\n[SUNSET]\nFirmaVergiNo=1234567890\nTasiyiciKodu=TAS01\n");
            Sql("INSERT INTO SUNSET_FIRMALAR (ID, CARINO, ADI) VALUES (@p0, @p1, @p2)", n, p, "Müşteri " + p);
            Sql("INSERT INTO SUNSET_SANTIYELER (ID, ADI, KENT, ILCE, FAX) VALUES (@p0, @p1, 'ANKARA', 'ETİMESGUT', '06790')", n, "Şantiye " + p);
            Sql("INSERT INTO SUNSET_SOFORLER (ID, SOFOR, TELEFON1) VALUES (@p0, 'Ali Veli Kaya', '12345678950')", n);
            Sql("INSERT INTO SUNSET_RECETELER (ID, RECETE_NO, ADI) VALUES (@p0, @p1, 'C30 BETON')", n, "R" + p);
        }

        public void Dispose()
        {
            ProgramFixture.WriteSettings();
            Program.LogoBilgileriniAyarla();
        }

        static object Sql(string sql, params object[] args)
        {
            using (var connection = new SqlConnection(SunsetSql))
            using (var command = new SqlCommand(sql, connection))
            {
                connection.Open();
                for (int i = 0; i < args.Length; i++)
                    command.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
                return command.ExecuteScalar();
            }
        }

        /// <summary>A note of this test's customer (i = 1..9), at ten o'clock today unless told.</summary>
        string Note(int i, int? ref1 = null, int? ref2 = null, DateTime? date = null, string customer = null)
        {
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
            var context = Program.LogoContext.GetFirmContext(firm);
            context.CLCARD.Ekle(new LG_FFF_CLCARD { CODE = "120." + p, DEFINITION_ = "Müşteri " + p, EDINO = p, ACCEPTEINV = 1 });
            context.UNITSETL.Ekle(new LG_FFF_UNITSETL { UNITSETREF = n, CODE = "M3", NAME = "Metreküp", GLOBALCODE = "MTQ", MAINUNIT = 1 });
            context.ITEMS.Ekle(new LG_FFF_ITEMS { CODE = "B" + p, NAME = "Beton " + p, NAME4 = "R" + p, UNITSETREF = n, VAT = 20 });
            return context;
        }

        /// <summary>A number template in the firm whose last number is used by a fiche; set as the firm's template of the given kind.</summary>
        L_LDOCNUM Template(int firm, string kind, string last = null)
        {
            var template = new L_LDOCNUM { FIRMNR = (short)firm, DOCTYP = 2, DOCIDEN = 1, LASTASGND = last ?? p + "001", EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            template.FIRSTNUM = new Logo.Core.Text.TextHelper().IncrementText(template.LASTASGND);
            Program.LogoContext.LDOCNUM.Ekle(template);
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, $"fiche_numbers_{firm}_1.txt"), $"[FICHE]\n{kind}={template.LOGICALREF}\n");
            return template;
        }

        static GridView Grid(Form form) => Ui.Field<GridView>(form, "gridView1");

        static List<SUNSET_IRSALIYELER> Rows(Form form) =>
            Enumerable.Range(0, Grid(form).RowCount).Select(i => (SUNSET_IRSALIYELER)Grid(form).GetRow(i)).ToList();

        static List<string> Click(Form form, string button, params Action<Form>[] answers) =>
            Dialogs.Run(() => Ui.Field<BarItem>(form, button).PerformClick(), answers);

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
            string today = Note(1), posted = Note(2, ref1: 5), yesterday = Note(3, date: DateTime.Today.AddDays(-1).AddHours(23));
            FormSunsetDispatchList form = null;
            var main = new MainForm();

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
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), false));
            var rows = Rows(form);
            Assert.Equal(new[] { today, posted, yesterday }, rows.Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p)).OrderBy(x => x));
            Assert.Equal("İşlendi", Grid(form).GetRowCellDisplayText(rows.FindIndex(x => x.IRSALIYE_NO == posted), Grid(form).Columns["clmIslenmeDurumu"]));

            Sql("UPDATE SUNSET_IRSALIYELER SET STFICHEREF2 = 7 WHERE IRSALIYE_NO = @p0", today);
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), true));
            Assert.Equal(new[] { yesterday }, Rows(form).Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p)));
            Sql("UPDATE SUNSET_IRSALIYELER SET STFICHEREF2 = NULL WHERE IRSALIYE_NO = @p0", today);
            Click(form, "btnYenile");
            Assert.Equal(new[] { today, yesterday }, Rows(form).Select(x => x.IRSALIYE_NO).Where(x => x.StartsWith(p)).OrderBy(x => x));
        }
    }
}
