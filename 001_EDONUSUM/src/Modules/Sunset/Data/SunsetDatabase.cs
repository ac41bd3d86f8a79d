/*
 * Builds the Sunset database connection string from the DB section of sunset.ini and exposes one
 * repository per table group on a DatabaseBase subclass. Settings are read from and written to the
 * file on every property access and nothing is cached, so a change to the file shows up on the
 * next connection string read.
 */
using E_DONUSUM.Data;
using E_DONUSUM.Modules.Belrevel.Models;
using E_DONUSUM.Modules.Sunset.Models;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace E_DONUSUM.Modules.Sunset.Data
{
    /// <summary>
    /// Each string getter returns an empty string when its key is absent.
    /// </summary>
    public static class SunsetDbSettings
    {
        private static readonly string INI_DB_SECTION = "DB";

        /// <summary>
        /// Built anew on each get from five separate ini reads.
        /// </summary>
        public static string ConnectionString
        {
            get
            {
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
            get => Utils.Ini.Read(INI_DB_SECTION, "DataSource", "", SunsetParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "DataSource", value, SunsetParameters.INI_FILE_PATH);
        }

        public static string UserID
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "UserID", "", SunsetParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "UserID", value, SunsetParameters.INI_FILE_PATH);
        }

        public static string Password
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "Password", "", SunsetParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "Password", value, SunsetParameters.INI_FILE_PATH);
        }

        public static string InitialCatalog
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "InitialCatalog", "", SunsetParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "InitialCatalog", value, SunsetParameters.INI_FILE_PATH);
        }

        public static int ConnectTimeout
        {
            // Defaults to 2 when absent; int.Parse throws if the stored text is not an integer.
            get => int.Parse(Utils.Ini.Read(INI_DB_SECTION, "ConnectTimeout", "2", SunsetParameters.INI_FILE_PATH));
            set => Utils.Ini.Write(INI_DB_SECTION, "ConnectTimeout", value.ToString(), SunsetParameters.INI_FILE_PATH);
        }
    }

    /// <summary>
    /// Every repository property creates a new instance on each access, bound to this object;
    /// repositories reach one another through it, as DbSunsetIrsaliye does for customers, details
    /// and materials.
    /// </summary>
    public class SunsetDatabase : DatabaseBase
    {
        public DbSunsetAraclar Arac => new DbSunsetAraclar(this);

        public DbSunsetDokumSekilleri DokumSekilleri => new DbSunsetDokumSekilleri(this);

        public DbSunsetFirma Firma => new DbSunsetFirma(this);

        public DbSunsetIrsaliye Irsaliye => new DbSunsetIrsaliye(this);

        public DbSunsetIrsaliyeDetay IrsaliyeDetay => new DbSunsetIrsaliyeDetay(this);

        public DbSunsetMalzeme Malzeme => new DbSunsetMalzeme(this);

        public DbSunsetSantiye Santiye => new DbSunsetSantiye(this);

        public DbSunsetRecete Recete => new DbSunsetRecete(this);

        public DbSunsetSoferler Soferler => new DbSunsetSoferler(this);

        /// <summary>
        /// Because the settings getter reads the file each time, this reflects the ini contents at
        /// the moment it is requested.
        /// </summary>
        protected override string ConnectionString => SunsetDbSettings.ConnectionString;
    }
}
