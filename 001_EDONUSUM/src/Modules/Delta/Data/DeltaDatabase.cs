/*
 * Binds the Delta repositories to one DatabaseBase subclass and keeps the connection settings in
 * the DB section of an INI file. DeltaDatebase supplies ConnectionString, which DeltaDbSettings
 * rebuilds from the INI values on every read. Each accessor property hands out a new repository
 * bound to this instance. Values written through the setters therefore apply from the next
 * ConnectionString read, with no cache to clear.
 */
using System.Data.SqlClient;
using E_DONUSUM.Data;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DeltaDatebase : DatabaseBase
    {
        /// <summary>
        /// Each read creates a new repository that holds only this instance.
        /// </summary>
        public DbDeltaAraclar Arac => new DbDeltaAraclar(this);
        public DbDeltaMalzeme Malzeme => new DbDeltaMalzeme(this);
        public DbDeltaFirma Firma => new DbDeltaFirma(this);
        public DbDeltaIrsaliye Irsaliye => new DbDeltaIrsaliye(this);
        public DbDeltaSoferler Soferler => new DbDeltaSoferler(this);
        public DbDeltaNetTartı NetTartı => new DbDeltaNetTartı(this);

        protected override string ConnectionString => DeltaDbSettings.ConnectionString;
    }

    public static class DeltaDbSettings
    {
        private static readonly string INI_DB_SECTION = "DB";

        public static string ConnectionString
        {
            get
            {
                // Each value is read from the file at this moment. The defaults passed to Read are
                // empty text and "15" for ConnectTimeout.
                var csb = new SqlConnectionStringBuilder
                {
                    DataSource = DataSource,
                    UserID = UserID,
                    Password = Password,
                    InitialCatalog = InitialCatalog,
                    ConnectTimeout = ConnectTimeout
                };

                return csb.ToString();
            }
        }

        public static string DataSource
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "DataSource", string.Empty, DeltaParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "DataSource", value, DeltaParameters.INI_FILE_PATH);
        }

        public static string UserID
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "UserID", string.Empty, DeltaParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "UserID", value, DeltaParameters.INI_FILE_PATH);
        }

        public static string Password
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "Password", string.Empty, DeltaParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "Password", value, DeltaParameters.INI_FILE_PATH);
        }

        public static string InitialCatalog
        {
            get => Utils.Ini.Read(INI_DB_SECTION, "InitialCatalog", string.Empty, DeltaParameters.INI_FILE_PATH);
            set => Utils.Ini.Write(INI_DB_SECTION, "InitialCatalog", value, DeltaParameters.INI_FILE_PATH);
        }

        public static int ConnectTimeout
        {
            // The stored text goes through int.Parse, so a non-numeric value throws here and
            // therefore also from ConnectionString.
            get => int.Parse(Utils.Ini.Read(INI_DB_SECTION, "ConnectTimeout", "15", DeltaParameters.INI_FILE_PATH));
            set => Utils.Ini.Write(INI_DB_SECTION, "ConnectTimeout", value.ToString(), DeltaParameters.INI_FILE_PATH);
        }
    }

}
