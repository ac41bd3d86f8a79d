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
    /// The Delta module (jobs 37-43): FormDeltaDispatchList as MainForm opens it, over the SQL
    /// stand-in's DELTA and LOGO databases. Each test makes its own firm, component and weighings
    /// (dated today), and the matching Logo card, item, main unit and ship-to address.
    /// </summary>
    [Collection("Program")]
    public class DeltaTests : IDisposable
    {
        static readonly Random Random = new Random();
        static readonly string DeltaSql = $"Data Source=127.0.0.1,{ProgramFixture.SqlPort};Initial Catalog=DELTA;User ID=sa;Password=sa";
        readonly int n = Random.Next(1000, 200000) * 10;
        readonly string p;

        public DeltaTests()
        {
            p = "D" + n;
            File.WriteAllText(DeltaParameters.INI_FILE_PATH, $"[DB]\nDataSource=127.0.0.1,{ProgramFixture.SqlPort}\nUserID=sa\nPassword=sa\nInitialCatalog=DELTA\nFirmNumber=2\nPeriodNumber=1\n" +
                "[DELTA]\nFirmaVergiNo=1234567890\nTasiyiciKodu=TAS01\nCariAktarmi=0\n");
            Sql("INSERT INTO Firm (Ident, Name) VALUES (@p0, @p1)", p, "Firma " + p);
            Sql("INSERT INTO Companent (ldent, Name) VALUES (@p0, @p1)", p, "Malzeme " + p);
        }

        public void Dispose()
        {
            ProgramFixture.WriteSettings();
            Program.LogoBilgileriniAyarla();
        }

        static object Sql(string sql, params object[] args)
        {
            using (var connection = new SqlConnection(DeltaSql))
            using (var command = new SqlCommand(sql, connection))
            {
                connection.Open();
                for (int i = 0; i < args.Length; i++)
                    command.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
                return command.ExecuteScalar();
            }
        }

        /// <summary>A weighing of this test's firm (i = 1..9), dated today unless told; returns its SevkNo.</summary>
        long Weighing(int i, string opt11 = null, string opt12 = null, DateTime? date = null, string component = null, string site = null, int? status = 1)
        {
            Sql("INSERT INTO SecondWeightLog (SevkNo, Plate, CDate, Firm, Component, Opsiyon1, Opsiyon2, Opsiyon3, Opsiyon11, Opsiyon12, FirstWeight, SecondWeight, Net, UserName, Status) " +
                "VALUES (@p0, '06 DLT 06', @p1, @p2, @p3, 'MEHMET,DEMİR,12345678950', 'TAŞIYICI', @p4, @p5, @p6, 14000, 33000, 19000, @p7, @p8)",
                n + i, date ?? DateTime.Today, "Firma " + p, component ?? "Malzeme " + p, site ?? "A" + p, opt11, opt12, i == 1 ? "KANTAR" : null, status);
            return n + i;
        }

        /// <summary>The card (E-İş Kodu = the Delta firm's Ident), item (Açıklama 3 = the component's ldent), main unit and ship-to address in a Logo firm.</summary>
        LG_FFF_CLCARD Logo(int firm)
        {
            var context = Program.LogoContext.GetFirmContext(firm);
            var card = new LG_FFF_CLCARD { CODE = "120." + p, DEFINITION_ = "Firma " + p, EDINO = p, ACCEPTEINV = 1 };
            context.CLCARD.Ekle(card);
            context.UNITSETL.Ekle(new LG_FFF_UNITSETL { UNITSETREF = n, CODE = "KG", NAME = "Kilogram", GLOBALCODE = "KGM", MAINUNIT = 1 });
            context.ITEMS.Ekle(new LG_FFF_ITEMS { CODE = "M" + p, NAME = "Malzeme " + p, NAME4 = p, UNITSETREF = n, VAT = 20 });
            context.SHIPINFO.Ekle(new LG_FFF_SHIPINFO { CLIENTREF = card.LOGICALREF, CODE = "A" + p, TITLE = "Şantiye " + p, ADDR1 = "Adres " + p });
            return card;
        }

        /// <summary>A number template of the firm whose first number is the next one; set as the firm's template of the given kind.</summary>
        L_LDOCNUM Template(int firm, string kind)
        {
            var template = new L_LDOCNUM { FIRMNR = (short)firm, DOCTYP = 2, DOCIDEN = 1, LASTASGND = p + "000", FIRSTNUM = p + "001", EFFSDATE = new DateTime(2020, 1, 1), EFFEDATE = new DateTime(2099, 12, 31) };
            Program.LogoContext.LDOCNUM.Ekle(template);
            File.WriteAllText(Path.Combine(ProgramFixture.Dir, $"fiche_numbers_{firm}_1.txt"), $"[FICHE]\n{kind}={template.LOGICALREF}\n");
            return template;
        }

        static GridView Grid(Form form) => Ui.Field<GridView>(form, "gridView1");

        static List<DELTA_IRSALIYELER> Rows(Form form) =>
            Enumerable.Range(0, Grid(form).RowCount).Select(i => (DELTA_IRSALIYELER)Grid(form).GetRow(i)).ToList();

        List<long> Mine(Form form) => Rows(form).Select(x => x.SevkNo).Where(x => x > n && x < n + 10).OrderBy(x => x).ToList();

        static List<string> Click(Form form, string button, params Action<Form>[] answers) =>
            Dialogs.Run(() => Ui.Field<BarItem>(form, button).PerformClick(), answers);

        static Action<Form> Filter(DateTime start, bool hidePosted) => f =>
        {
            Ui.Field<DateEdit>(f, "deStartDate").EditValue = start;
            Ui.Field<CheckEdit>(f, "ceIslenenleriGosterme").Checked = hidePosted;
            Ui.Field<CheckEdit>(f, "cbIslenenCariGosterme").Checked = hidePosted;
            Ui.Field<SimpleButton>(f, "btnOk").PerformClick();
        };

        /// <summary>Opens the list on today's unposted weighings and selects the given ones; e-dispatch box as told.</summary>
        static FormDeltaDispatchList Open(bool eDispatch, params long[] numbers)
        {
            var form = new FormDeltaDispatchList();
            Ui.Field<CheckEdit>(form, "cboxEIrsaliyeAktarım").Checked = eDispatch;
            Grid(form).ClearSelection();
            var rows = Rows(form);
            foreach (var number in numbers)
                Grid(form).SelectRow(rows.FindIndex(x => x.SevkNo == number));
            return form;
        }

        static string Opsiyon(long sevkNo, int i) => Sql($"SELECT Opsiyon{i} FROM SecondWeightLog WHERE SevkNo = @p0", sevkNo) as string;

        static LG_FFF_PP_STFICHE Fiche(int firm, string reference) =>
            new Logo.Services.PeriodServiceContext(Program.LogoContext.GetFirmContext(firm).GetPeriodContext(1)).Dispatch.StokFisiBul(int.Parse(reference), true, true, true, true, true, true, true);

        [Fact]
        public void List_OpensOnTodaysUnposted_SplitsTheDriver_AndTheFilterPicksDatesAndPosted()
        {
            long today = Weighing(1), dispatched = Weighing(2, opt12: "5"), paper = Weighing(3, opt11: "7"), yesterday = Weighing(4, date: DateTime.Today.AddDays(-1));
            FormDeltaDispatchList form = null;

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
            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), false));
            Assert.Equal(new[] { today, dispatched, paper, yesterday }, Mine(form));
            var dgv = Ui.Field<DataGridView>(Ui.Field<GridControl>(form, "gridControl1"), "Grid");
            Assert.Equal(Color.DarkRed, dgv.Rows[Rows(form).FindIndex(x => x.SevkNo == today)].DefaultCellStyle.ForeColor);
            Assert.NotEqual(Color.DarkRed, dgv.Rows[Rows(form).FindIndex(x => x.SevkNo == paper)].DefaultCellStyle.ForeColor);

            Click(form, "btnList", Filter(DateTime.Today.AddDays(-1), true));
            Assert.Equal(new[] { today, yesterday }, Mine(form));
            Sql("UPDATE SecondWeightLog SET Opsiyon11 = '9' WHERE SevkNo = @p0", today);
            Click(form, "btnYenile");
            Assert.Equal(new[] { yesterday }, Mine(form));
        }
    }
}
