/*
 * Gives static, typed access to settings in delta.ini. Each getter reads its key from the file on
 * every access and converts the text. Each setter writes straight back, with nothing cached. Most
 * keys live in the DELTA section, but FirmNumber and PeriodNumber sit under DB. Enums are stored
 * as their integer text, booleans as "1" or "0", and strings as they are. The default passed to
 * each read applies when a key is missing.
 */
namespace E_DONUSUM.Modules.Delta.Data
{
    public class DeltaParameters
    {
        /// <summary>
        /// Resolved against the application base directory rather than the working directory, so
        /// the file is found beside the executable however the program is started.
        /// </summary>
        public static readonly string INI_FILE_PATH = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "delta.ini");
        private static readonly string INI_SECTION = "DELTA";

        public static DeltaCariHesapEslestirmeAlaniLogo CariHesapEslestirmeAlaniLogo
        {
            // int.Parse throws FormatException on non-numeric text. A number with no matching enum
            // member is cast without a check. A missing key yields 1.
            get => (DeltaCariHesapEslestirmeAlaniLogo)int.Parse(Utils.Ini.Read(INI_SECTION, "CariHesapEslestirmeAlaniLogo", "1", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "CariHesapEslestirmeAlaniLogo", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static DeltaCariHesapEslestirmeAlaniDelta CariHesapEslestirmeAlaniDelta
        {
            // A missing key yields member 0.
            get => (DeltaCariHesapEslestirmeAlaniDelta)int.Parse(Utils.Ini.Read(INI_SECTION, "CariHesapEslestirmeAlaniDelta", "0", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "CariHesapEslestirmeAlaniDelta", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static DeltaMalzemeEslestirmeAlaniLogo MalzemeEslestirmeAlaniLogo
        {
            // A missing key yields 3.
            get => (DeltaMalzemeEslestirmeAlaniLogo)int.Parse(Utils.Ini.Read(INI_SECTION, "MalzemeEslestirmeAlaniLogo", "3", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "MalzemeEslestirmeAlaniLogo", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static DeltaMalzemeEslestirmeAlaniDelta MalzemeEslestirmeAlaniDelta
        {
            get => (DeltaMalzemeEslestirmeAlaniDelta)int.Parse(Utils.Ini.Read(INI_SECTION, "MalzemeEslestirmeAlaniDelta", "0", INI_FILE_PATH));
            set => Utils.Ini.Write(INI_SECTION, "MalzemeEslestirmeAlaniDelta", ((int)value).ToString(), INI_FILE_PATH);
        }

        public static string TasiyiciKodu
        {
            // An absent key reads as an empty string.
            get => Utils.Ini.Read(INI_SECTION, "TasiyiciKodu", string.Empty, INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "TasiyiciKodu", value, INI_FILE_PATH);
        }

        public static string FirmaVergiNo
        {
            get => Utils.Ini.Read(INI_SECTION, "FirmaVergiNo", string.Empty, INI_FILE_PATH);
            set => Utils.Ini.Write(INI_SECTION, "FirmaVergiNo", value, INI_FILE_PATH);
        }

        public static bool VeritabaniButonGizle
        {
            // Only the exact text "1" reads as true, so "true" or "yes" in the file reads as
            // false. The setter always writes "1" or "0", which round-trips.
            get => Utils.Ini.Read(INI_SECTION, "VeritabaniButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "VeritabaniButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool ParametreButonGizle
        {
            get => Utils.Ini.Read(INI_SECTION, "ParametreButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "ParametreButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool LogoFisNoButonGizle
        {
            get => Utils.Ini.Read(INI_SECTION, "LogoFisNoButonGizle", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "LogoFisNoButonGizle", value ? "1" : "0", INI_FILE_PATH);
        }

        public static bool CariAktarmi
        {
            get => Utils.Ini.Read(INI_SECTION, "CariAktarmi", "0", INI_FILE_PATH) == "1";
            set => Utils.Ini.Write(INI_SECTION, "CariAktarmi", value ? "1" : "0", INI_FILE_PATH);
        }

        public static int FirmNumber
        {
            // Read from the DB section, not DELTA; a missing key gives 0, and non-numeric text
            // throws.
            get => int.Parse(Utils.Ini.Read("DB", "FirmNumber", "0", INI_FILE_PATH));
            set => Utils.Ini.Write("DB", "FirmNumber", (value.ToString() ?? string.Empty), INI_FILE_PATH);
        }

        public static int PeriodNumber
        {
            // Same rules as FirmNumber: DB section, default 0.
            get => int.Parse(Utils.Ini.Read("DB", "PeriodNumber", "0", INI_FILE_PATH));
            set => Utils.Ini.Write("DB", "PeriodNumber", (value.ToString() ?? string.Empty), INI_FILE_PATH);
        }

        public static string IrsaliyeIsYeri
        {
            // Kept as raw text even though the default looks numeric, so callers parse it
            // themselves if they need a number.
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
            // Like the other string keys, a missing value reads as the text "0", not as an empty
            // string.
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
