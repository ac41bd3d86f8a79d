/*
 * Starts the application. Main creates the file logger, then runs the licence check and then the
 * Logo database setup. Each step returns null on success or a message on failure. The first
 * message is logged and shown, and the program ends without opening MainForm. The Logo step fills
 * the static fields below, which later code reads as shared state.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using E_DONUSUM.Data;
using E_DONUSUM.Forms;
using E_DONUSUM.Logging;
using Logo;
using Logo.Models;
using Logo.Services;
using VelveRen;

namespace E_DONUSUM
{
    static class Program
    {
        private const string DLL_KEY = "DSF34GB546GHASD22BN56GHY64NM90D34FR564GHYAZXWQS3487VFRDCJHT56781243HMyDFRC3";

        public static ILogger Logger;
        public static LisansServisi LisansServisi;
        public static LogoContext LogoContext;
        public static FirmContext FirmContext;
        public static PeriodContext PeriodContext;
        public static FirmServiceContext FirmServiceContext;
        public static PeriodServiceContext PeriodServiceContext;
        public static L_CAPIFIRM CAPIFIRM;
        public static L_CAPIPERIOD CAPIPERIOD;
        public static string Database;
        public static bool IS_INFO_MODE = false;

        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            Logger = new TextLogger(AppDomain.CurrentDomain.BaseDirectory, "log.txt");

            // Because of ??, Logo setup runs only when the licence check returns null. A licence
            // message stops it from running at all.
            string hata = LisansKontrolEt() ?? LogoBilgileriniAyarla();
            if (hata != null)
            {
                Logger.Log(hata);
                MessageBox.Show(hata, Constants.FormTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            Application.Run(new MainForm());
        }

        /// <summary>
        /// Runs the licence check of LisansServisi. Returns null when the licence is accepted,
        /// otherwise the message to show.
        /// </summary>
        internal static string LisansKontrolEt()
        {
            var program = new SolretorProgram
            {
                ProgramKodu = "EDONUSUM",
                ProgramAciklamasi = Constants.FormTitle,
                ProgramVersiyonu = typeof(Program).Assembly.GetName().Version.ToString(),
                ProgramGuncellemeKlasoru = "edonusum",
                CalismaSekli = SolretorProgramCalismaSekli.Gorsel
            };
            // Read from the SOLRETOR section of settings.ini beside the executable, with an empty
            // string when the key is absent.
            string lisansAdresi = Utils.Ini.Read("SOLRETOR", "LisansAdresi", string.Empty, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "settings.ini"));

            try
            {
                LisansServisi = new LisansServisi(DLL_KEY, program, lisansAdresi);
            }
            catch (ArgumentException ex)
            {
                // Only an ArgumentException from the constructor becomes the startup message. Any
                // other exception leaves this method.
                return ex.Message;
            }

            // Kept when no LisansKontrol event reports a message. Otherwise each event overwrites
            // it, so the last one is returned.
            string sonMesaj = "Lisans doğrulanamadı.";
            bool guncelleniyor = false;
            LisansServisi.LisansKontrol += (sender, e) =>
            {
                Logger.Log($"Lisans kontrolü: {e.Islem}. {e.Mesaj}");
                sonMesaj = e.Mesaj;
                if (e.Islem == LisansKontrolIslem.GuncellemeYapiliyor)
                    guncelleniyor = true;
                else if (guncelleniyor && (e.Islem == LisansKontrolIslem.GuncellemeYapildi || e.Islem == LisansKontrolIslem.GuncellemeYapilmadi))
                    Application.ExitThread();
            };
            // Rejects the licence registration with a message when the province information is
            // wrong, and leaves the event otherwise untouched.
            LisansServisi.LisansKayit += (sender, e) =>
            {
                if (!e.IlBilgisiDogruMu)
                {
                    e.LisansKayitOnay = false;
                    e.Mesaj = "İl bilgisi hatalı. Listeden bir il seçiniz.";
                }
            };

            if (LisansServisi.LisansKontrolEt())
                return null;
            if (guncelleniyor)
                Application.Run(); // güncelleme indirmesi bitene kadar
            return sonMesaj;
        }

        /// <summary>
        /// Builds the Logo contexts from logo.ini. Returns null on success, otherwise what is wrong.
        /// </summary>
        internal static string LogoBilgileriniAyarla()
        {
            var csb = new SqlConnectionStringBuilder
            {
                DataSource = LogoDbSettings.DataSource,
                UserID = LogoDbSettings.UserID,
                Password = LogoDbSettings.Password,
                InitialCatalog = LogoDbSettings.InitialCatalog
            };

            try
            {
                LogoContext = new LogoContext(csb.ConnectionString);
                // The firm must exist in the firm list with the configured number. Otherwise a
                // message naming that number is returned.
                CAPIFIRM = LogoContext.CAPIFIRM.Listele().FirstOrDefault(x => x.NR == LogoDbSettings.FirmNumber);
                if (CAPIFIRM == null)
                    return $"logo.ini içindeki firma numarası ({LogoDbSettings.FirmNumber}) Logo'da bulunamadı.";

                // The period is looked up only among the found firm's periods.
                CAPIPERIOD = LogoContext.CAPIPERIOD.FirmaDonemleriniAl(CAPIFIRM.NR).FirstOrDefault(x => x.NR == LogoDbSettings.PeriodNumber);
                if (CAPIPERIOD == null)
                    return $"logo.ini içindeki dönem numarası ({LogoDbSettings.PeriodNumber}) {CAPIFIRM.NR} numaralı firmada bulunamadı.";
            }
            catch (Exception ex) when (ex is SqlException || ex is InvalidOperationException || ex is ArgumentException)
            {
                return $"Logo veritabanına bağlanılamadı. logo.ini ayarlarını kontrol ediniz.{Environment.NewLine}{ex.Message}";
            }

            // Reached only when both firm and period were found, so these contexts are never built
            // from a null record.
            FirmContext = LogoContext.GetFirmContext(CAPIFIRM.NR);
            PeriodContext = FirmContext.GetPeriodContext(CAPIPERIOD.NR);
            FirmServiceContext = new FirmServiceContext(FirmContext);
            PeriodServiceContext = new PeriodServiceContext(PeriodContext);
            Database = csb.InitialCatalog;
            return null;
        }
    }
}
