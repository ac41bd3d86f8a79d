/*
 * Exposes the Belrevel settings as static properties backed by belrevel.ini in the application
 * base directory. Database values sit under the DB section and module options under BELREVEL.
 * ConnectionString builds a SQL Server connection string from DataSource, UserID, Password,
 * InitialCatalog and ConnectTimeout, reading each of them from the file at the moment of the call.
 * Getters turn the stored text into strings, integers, enums or flags, and each setter writes the
 * matching text form back.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using E_DONUSUM.Utils;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    /// <summary>
    /// Every property reads or writes belrevel.ini on each access and nothing is cached, so a setter
    /// takes effect on the next read.
    /// </summary>
    public class BelrevelParameters
    {

        /// <summary>
        /// BaseDirectory ties the file to the executable's folder rather than to the current
        /// working directory.
        /// </summary>
        private static readonly string INI_FILE_PATH = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "belrevel.ini");
        private static readonly string INI_DB_SECTION = "DB";
        private static readonly string INI_SECTION = "BELREVEL";

        public static string ConnectionString
        {
            get
            {
                // Each call makes five separate reads, one for each builder property.
                var builder = new SqlConnectionStringBuilder
                {
                    DataSource = DataSource,
                    UserID = UserID,
                    Password = Password,
                    InitialCatalog = InitialCatalog,
                    ConnectTimeout = ConnectTimeout
                };
                return builder.ToString();
            }
        }

        public static string DataSource
        {
            get { return Ini.Read(INI_DB_SECTION, "DataSource", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_DB_SECTION, "DataSource", value, INI_FILE_PATH); }
        }

        public static string UserID
        {
            get { return Ini.Read(INI_DB_SECTION, "UserID", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_DB_SECTION, "UserID", value, INI_FILE_PATH); }
        }

        public static string Password
        {
            get { return Ini.Read(INI_DB_SECTION, "Password", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_DB_SECTION, "Password", value, INI_FILE_PATH); }
        }

        public static string InitialCatalog
        {
            get { return Ini.Read(INI_DB_SECTION, "InitialCatalog", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_DB_SECTION, "InitialCatalog", value, INI_FILE_PATH); }
        }

        public static int ConnectTimeout
        {
            // int.Parse throws FormatException if the file holds non-numeric text here. The "2"
            // passed to Ini.Read serves as the fallback text.
            get { return int.Parse(Ini.Read(INI_DB_SECTION, "ConnectTimeout", "2", INI_FILE_PATH)); }
            set { Ini.Write(INI_DB_SECTION, "ConnectTimeout", value.ToString(), INI_FILE_PATH); }
        }

        public static BelrevelCariHesapEslestirmeAlani CariHesapEslestirmeAlani
        {
            // The stored integer is cast straight to the enum, so a number with no defined member
            // still yields an enum value without error. The setter writes the underlying integer.
            get { return (BelrevelCariHesapEslestirmeAlani)int.Parse(Ini.Read(INI_SECTION, "CariHesapEslestirme", "1", INI_FILE_PATH)); }
            set { Ini.Write(INI_SECTION, "CariHesapEslestirme", ((int)value).ToString(), INI_FILE_PATH); }
        }
        public static BelrevelMalzemeEslestirmeAlani MalzemeEslestirmeAlani
        {
            // Stored and written as the enum's integer value, the same way as the field above,
            // with "3" passed to Ini.Read as the fallback.
            get { return (BelrevelMalzemeEslestirmeAlani)int.Parse(Ini.Read(INI_SECTION, "MalzemeEslestirme", "3", INI_FILE_PATH)); }
            set { Ini.Write(INI_SECTION, "MalzemeEslestirme", ((int)value).ToString(), INI_FILE_PATH); }
        }

        public static string TasiyiciKodu
        {
            get { return Ini.Read(INI_SECTION, "TasiyiciKodu", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "TasiyiciKodu", value, INI_FILE_PATH); }
        }

        public static string FirmaVergiNo
        {
            get { return Ini.Read(INI_SECTION, "FirmaVergiNo", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "FirmaVergiNo", value, INI_FILE_PATH); }
        }

        public static string Operator
        {
            get { return Ini.Read(INI_SECTION, "Operator", string.Empty, INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "Operator", value, INI_FILE_PATH); }
        }

        public static bool VeritabaniButonGizle
        {
            // Only the exact text "1" reads as true; "true", "yes" or "01" all read as false. The
            // setter writes "1" or "0".
            get { return Ini.Read(INI_SECTION, "VeritabaniButonGizle", "0", INI_FILE_PATH) == "1"; }
            set { Ini.Write(INI_SECTION, "VeritabaniButonGizle", value ? "1" : "0", INI_FILE_PATH); }
        }

        public static bool ParametreButonGizle
        {
            get { return Ini.Read(INI_SECTION, "ParametreButonGizle", "0", INI_FILE_PATH) == "1"; }
            set { Ini.Write(INI_SECTION, "ParametreButonGizle", value ? "1" : "0", INI_FILE_PATH); }
        }

        public static bool LogoFisNoButonGizle
        {
            get { return Ini.Read(INI_SECTION, "LogoFisNoButonGizle", "0", INI_FILE_PATH) == "1"; }
            set { Ini.Write(INI_SECTION, "LogoFisNoButonGizle", value ? "1" : "0", INI_FILE_PATH); }
        }

        /// <summary>
        /// Uses the same "1"/"0" convention as the button flags above.
        /// </summary>
        public static bool CariAktarmi
        {
            get { return Ini.Read(INI_SECTION, "CariAktarmi", "0", INI_FILE_PATH) == "1"; }
            set { Ini.Write(INI_SECTION, "CariAktarmi", value ? "1" : "0", INI_FILE_PATH); }
        }

        public static int FirmNumber
        {
            // Uses the literal "DB" section, which is the same one INI_DB_SECTION names, and
            // parses the same way as ConnectTimeout.
            get { return int.Parse(Ini.Read("DB", "FirmNumber", "0", INI_FILE_PATH)); }
            set { Ini.Write("DB", "FirmNumber", (value.ToString() ?? string.Empty), INI_FILE_PATH); }
        }

        public static int PeriodNumber
        {
            get { return int.Parse(Ini.Read("DB", "PeriodNumber", "0", INI_FILE_PATH)); }
            set { Ini.Write("DB", "PeriodNumber", (value.ToString() ?? string.Empty), INI_FILE_PATH); }
        }

        public static string IrsaliyeIsYeri
        {
            // Kept as raw text with "0" as the fallback. No parsing happens, so callers get
            // whatever text the file holds.
            get { return Ini.Read(INI_SECTION, "IrsaliyeIsYeri", "0", INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "IrsaliyeIsYeri", value, INI_FILE_PATH); }
        }

        public static string IrsaliyeAmber
        {
            get { return Ini.Read(INI_SECTION, "IrsaliyeAmber", "0", INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "IrsaliyeAmber", value, INI_FILE_PATH); }
        }

        /// <summary>
        /// Handled as raw text in the same way as IrsaliyeIsYeri, under separate keys for the Cari
        /// side.
        /// </summary>
        public static string CariIsYeri
        {
            get { return Ini.Read(INI_SECTION, "CariIsYeri", "0", INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "CariIsYeri", value, INI_FILE_PATH); }
        }

        public static string CariAmber
        {
            get { return Ini.Read(INI_SECTION, "CariAmber", "0", INI_FILE_PATH); }
            set { Ini.Write(INI_SECTION, "CariAmber", value, INI_FILE_PATH); }
        }
    }
}
