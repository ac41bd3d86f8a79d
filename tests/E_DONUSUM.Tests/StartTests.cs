/*
 * Checks what Program and MainForm do at start. That covers the status bar and the start log, the
 * Logo and licence checks on bad ini values, licence registration, module buttons under different
 * licence module strings, the default module, and the help, theme and about dialogs. Tests that
 * edit logo.ini or settings.ini restore them with ProgramFixture.WriteSettings in a finally block.
 * Module strings are changed by reflection on the running LisansServisi, and only a MainForm built
 * afterwards reflects the change.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using E_DONUSUM.Forms;
using E_DONUSUM.Utils;
using VelveRen;
using Xunit;

namespace E_DONUSUM.Tests
{
    [Collection("Program")]
    public class StartTests
    {
        /// <summary>
        /// Program reads these ini files from the fixture directory; tests overwrite single keys in
        /// them.
        /// </summary>
        private static readonly string LogoIni = Path.Combine(ProgramFixture.Dir, "logo.ini");
        private static readonly string SettingsIni = Path.Combine(ProgramFixture.Dir, "settings.ini");

        [Fact]
        public void MainForm_ShowsFirmPeriodDatabase_AndLogsTheStart()
        {
            var form = new MainForm();

            Assert.Equal(Constants.FormTitle, form.Text);
            Assert.Equal(1, (int)Program.CAPIFIRM.NR);
            Assert.Equal("Firma: " + Program.CAPIFIRM, Ui.Field<BarStaticItem>(form, "lblFirm").Caption);
            Assert.Equal("Dönem: " + Program.CAPIPERIOD, Ui.Field<BarStaticItem>(form, "lblPeriod").Caption);
            Assert.Equal("LOGO", Ui.Field<BarStaticItem>(form, "lblDatabase").Caption);
            // The start is also logged to logs/log.txt with firm and period 1.
            Assert.Contains("Program başlatıldı. Firma Numarası: 1. Dönem Numarası: 1.", File.ReadAllText(Path.Combine(ProgramFixture.Dir, "logs", "log.txt")));
        }

        [Fact]
        public void WrongLogoIni_EndsWithWhatIsWrong()
        {
            // Each wrong value is put back before the next one, so each message names a single
            // problem: firm 99, then period 99, then a wrong password.
            try
            {
                Ini.Write("DB", "FirmNumber", "99", LogoIni);
                Assert.Contains("firma numarası (99)", Program.LogoBilgileriniAyarla());

                Ini.Write("DB", "FirmNumber", "1", LogoIni);
                Ini.Write("DB", "PeriodNumber", "99", LogoIni);
                Assert.Contains("dönem numarası (99)", Program.LogoBilgileriniAyarla());

                Ini.Write("DB", "PeriodNumber", "1", LogoIni);
                Ini.Write("DB", "Password", "yanlis", LogoIni);
                Assert.Contains("bağlanılamadı", Program.LogoBilgileriniAyarla());
            }
            finally
            {
                // Once the settings are restored the setup must succeed again, which it signals by
                // returning null.
                ProgramFixture.WriteSettings();
                Assert.Null(Program.LogoBilgileriniAyarla());
            }
        }

        [Fact]
        public void LicenceAddressMissing_LisansServisiRefuses()
        {
            try
            {
                // An empty LisansAdresi makes LisansKontrolEt return the format message.
                Ini.Write("SOLRETOR", "LisansAdresi", "", SettingsIni);
                Assert.Contains("Lisans adresi doğru formatta değil", Program.LisansKontrolEt());
            }
            finally
            {
                ProgramFixture.WriteSettings();
            }
        }

        [Fact]
        public void Registration_WithAnUnknownProvince_IsRefused()
        {
            // Without the licence file the check opens the registration form. The answer puts the
            // same text in every box, the province combo included.
            File.Delete(LisansServisi.LicenseFilePath());
            string hata = null;

            var seen = Dialogs.Run(() => hata = Program.LisansKontrolEt(), f =>
            {
                foreach (var box in new[] { "tbVergiNumarasi", "tbVergiDairesi", "tbFirmaUnvani", "tbAdres", "cbIl" })
                    Ui.Field<Control>(f, box).Text = "Deneme";
                Ui.Field<Button>(f, "btnKaydet").PerformClick();
                f.Close();
            }, Dialogs.Ok);

            // Two entries: the registration form and the province error answered with Ok. Closing
            // the form leaves the program unregistered.
            Assert.Equal(2, seen.Count);
            Assert.Contains("İl bilgisi hatalı", seen[1]);
            Assert.Equal("Program lisans kaydı yapılmadı.", hata);
        }

        [Fact]
        public void ModuleButtons_FollowTheLicensedModuleString()
        {
            // Trial is expected to return the unregistered message, and afterwards all four module
            // buttons are shown.
            Assert.Equal("Program lisans kaydı yapılmadı.", ProgramFixture.Trial());

            var form = new MainForm();
            foreach (var button in new[] { "btnModulFaturaKopyala", "btnModulSunsetAktarim", "btnModulBelrevelAktarim", "btnModulDeltaAktarim" })
                Assert.Equal(BarItemVisibility.Always, Ui.Field<BarButtonItem>(form, button).Visibility);
            Assert.True(Ui.Field<RibbonPage>(form, "ribbonPageModuller").Visible);

            // Changes the private licence object's module string; a new MainForm is built after
            // each change to pick it up.
            var lisans = typeof(LisansServisi).GetField("_solretorProgramLisans", BindingFlags.Instance | BindingFlags.NonPublic);
            ((SolretorProgramLisans)lisans.GetValue(Program.LisansServisi)).LisansModulleri = "10011";
            form = new MainForm();
            Assert.Equal(BarItemVisibility.Never, Ui.Field<BarButtonItem>(form, "btnModulFaturaKopyala").Visibility);
            Assert.Equal(BarItemVisibility.Never, Ui.Field<BarButtonItem>(form, "btnModulSunsetAktarim").Visibility);
            Assert.Equal(BarItemVisibility.Always, Ui.Field<BarButtonItem>(form, "btnModulBelrevelAktarim").Visibility);
            Assert.False(Ui.Field<RibbonPageGroup>(form, "ribbonPageGroupModuller").Visible);
            Assert.True(Ui.Field<RibbonPageGroup>(form, "ribbonPageGroupAktarim").Visible);
            Assert.True(Ui.Field<RibbonPage>(form, "ribbonPageGenel").Visible);

            ((SolretorProgramLisans)lisans.GetValue(Program.LisansServisi)).LisansModulleri = "0";
            // With the string "0", both the general and the module pages are hidden.
            form = new MainForm();
            Assert.False(Ui.Field<RibbonPage>(form, "ribbonPageGenel").Visible);
            Assert.False(Ui.Field<RibbonPage>(form, "ribbonPageModuller").Visible);
        }

        [Fact]
        public void DefaultModule_OpensWhenMainFormIsShown_OnlyWhenLicensed()
        {
            ProgramFixture.Trial();
            try
            {
                // With default module 2, showing the form opens CopyInvoiceForm. DoEvents lets the
                // queued show handling run before the form is closed.
                Ini.Write("SOLRETOR", "VarsayilanModul", "2", SettingsIni);
                var form = new MainForm();
                var seen = Dialogs.Run(() => { form.Show(); Application.DoEvents(); });
                form.Close();
                Assert.StartsWith("CopyInvoiceForm|", Assert.Single(seen));

                var lisans = typeof(LisansServisi).GetField("_solretorProgramLisans", BindingFlags.Instance | BindingFlags.NonPublic);
                ((SolretorProgramLisans)lisans.GetValue(Program.LisansServisi)).LisansModulleri = "10111";
                // With the module string changed, the same default opens nothing.
                form = new MainForm();
                seen = Dialogs.Run(() => { form.Show(); Application.DoEvents(); });
                form.Close();
                Assert.Empty(seen);
            }
            finally
            {
                ProgramFixture.WriteSettings();
            }
        }

        [Fact]
        public void LisansBilgileri_ShowsTheLicenceOfLicenseDat()
        {
            // The dialog shows the trial licence's 15 days and today's date.
            ProgramFixture.Trial();
            var form = new MainForm();

            var seen = Dialogs.Run(() => Ui.Handler(form, "btnLisansBilgileri_ItemClick"));

            Assert.StartsWith("HakkindaForm|", Assert.Single(seen));
            Assert.Contains("15 Gün", seen[0]);
            Assert.Contains(DateTime.Now.ToString("dd.MM.yyyy"), seen[0]);
        }

        [Fact]
        public void Tema_SetsTheChosenSkin()
        {
            var form = new MainForm();
            string chosen = null;

            var seen = Dialogs.Run(() => Ui.Handler(form, "btnTheme_ItemClick"), f =>
            {
                // Picks the last skin in the dialog's only list and presses its only button.
                var list = f.Controls.OfType<ListBox>().Single();
                list.SelectedIndex = list.Items.Count - 1;
                chosen = (string)list.SelectedItem;
                f.Controls.OfType<Button>().Single().PerformClick();
            });

            Assert.StartsWith("ThemeForm|", Assert.Single(seen));
            Assert.Equal(chosen, UserLookAndFeel.Default.SkinName);
        }

        [Fact]
        public void Hakkinda_ShowsAboutForm()
        {
            var form = new MainForm();

            var seen = Dialogs.Run(() => Ui.Handler(form, "btnProgramHakkinda_ItemClick"));

            Assert.StartsWith("AboutForm|", Assert.Single(seen));
        }
    }
}
