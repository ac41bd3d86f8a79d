/*
 * Reads and writes the module's settings in sunset.ini in the application base directory, mostly
 * in the SUNSET section, with FirmNumber and PeriodNumber kept in the DB section that
 * SunsetDbSettings also uses. Every property goes to the file on each get and set, so values are
 * never cached and a setter's write is seen by the next get. Enums and integers are stored as
 * decimal text and bools as "1" or "0".
 */
using System.IO;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public class SunsetParameters
    {
        /// <summary>
        /// Shared by SunsetDbSettings, so both classes use the same file.
        /// </summary>
        public static readonly string INI_FILE_PATH = Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "sunset.ini");
        private static readonly string INI_SECTION = "SUNSET";

        public static SunsetCariHesapEslestirmeAlaniLogo CariHesapEslestirmeAlaniLogo
        {
            // Stored as the enum's integer, 1 when absent. int.Parse throws on non-numeric text,
            // and the cast accepts integers outside the enum's defined members.
            get => (SunsetCariHesapEslestirmeAlaniLogo)int.Parse(Utils.Ini.Read(INI_SECTION, "CariHesapEslestirmeAlaniLogo", "1", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "CariHesapEslestirmeAlaniLogo", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static SunsetCariHesapEslestirmeAlaniSunset CariHesapEslestirmeAlaniSunset
        {
            // Same scheme as above with a default of 0.
            get => (SunsetCariHesapEslestirmeAlaniSunset)int.Parse(Utils.Ini.Read(INI_SECTION, "CariHesapEslestirmeAlaniSunset", "0", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "CariHesapEslestirmeAlaniSunset", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static SunsetMalzemeEslestirmeAlaniLogo MalzemeEslestirmeAlaniLogo
        {
            // Same scheme with a default of 3.
            get => (SunsetMalzemeEslestirmeAlaniLogo)int.Parse(Utils.Ini.Read(INI_SECTION, "MalzemeEslestirmeAlaniLogo", "3", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "MalzemeEslestirmeAlaniLogo", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static SunsetMalzemeEslestirmeAlaniSunset MalzemeEslestirmeAlaniSunset
        {
            // Same scheme with a default of 0.
            get => (SunsetMalzemeEslestirmeAlaniSunset)int.Parse(Utils.Ini.Read(INI_SECTION, "MalzemeEslestirmeAlaniSunset", "0", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "MalzemeEslestirmeAlaniSunset", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static string TasiyiciKodu
        {
            // Empty string when absent.
            get => Utils.Ini.Read(INI_SECTION, "TasiyiciKodu", "", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "TasiyiciKodu", value, INI_FILE_PATH);
        }

        public static string FirmaVergiNo
        {
            // Empty string when absent, like TasiyiciKodu.
            get => Utils.Ini.Read(INI_SECTION, "FirmaVergiNo", "", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "FirmaVergiNo", value, INI_FILE_PATH);
        }

        public static bool VeritabaniButonGizle
        {
            // Only the exact text "1" reads as true; "true", "yes" or a missing key read as false.
            get => Utils.Ini.Read(INI_SECTION, "VeritabaniButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "VeritabaniButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool ParametreButonGizle
        {
            // Same rule as VeritabaniButonGizle.
            get => Utils.Ini.Read(INI_SECTION, "ParametreButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "ParametreButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool LogoFisNoButonGizle
        {
            // Same rule as VeritabaniButonGizle.
            get => Utils.Ini.Read(INI_SECTION, "LogoFisNoButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "LogoFisNoButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool CariAktarmi
        {
            // Same rule as VeritabaniButonGizle.
            get => Utils.Ini.Read(INI_SECTION, "CariAktarmi", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "CariAktarmi", value ? "1" : "0", INI_FILE_PATH);
        }

        public static int FirmNumber
        {
            // Kept in the DB section, not SUNSET; 0 when absent, and non-numeric text makes
            // int.Parse throw.
            get => int.Parse(Utils.Ini.Read("DB", "FirmNumber", "0", INI_FILE_PATH));
            set => Utils.Ini.Write("DB", "FirmNumber", value.ToString() ?? string.Empty, INI_FILE_PATH);
        }

        public static int PeriodNumber
        {
            // Same as FirmNumber.
            get => int.Parse(Utils.Ini.Read("DB", "PeriodNumber", "0", INI_FILE_PATH));
            set => Utils.Ini.Write("DB", "PeriodNumber", value.ToString() ?? string.Empty, INI_FILE_PATH);
        }

        public static string IrsaliyeIsYeri
        {
            // These four return the text "0" when absent, not an empty string, and are kept as
            // strings without parsing.
            get => Utils.Ini.Read(INI_SECTION, "IrsaliyeIsYeri", "0", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "IrsaliyeIsYeri", value, INI_FILE_PATH);
        }

        public static string IrsaliyeAmber
        {
            get => Utils.Ini.Read(INI_SECTION, "IrsaliyeAmber", "0", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "IrsaliyeAmber", value, INI_FILE_PATH);
        }

        public static string CariIsYeri
        {
            get => Utils.Ini.Read(INI_SECTION, "CariIsYeri", "0", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "CariIsYeri", value, INI_FILE_PATH);
        }

        public static string CariAmber
        {
            get => Utils.Ini.Read(INI_SECTION, "CariAmber", "0", INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "CariAmber", value, INI_FILE_PATH);
        }
    }
}
