using System.Data.SqlClient;
using E_DONUSUM.Data;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    /// <summary>
    /// Each accessor builds a fresh wrapper around this instance. The connection string is reread
    /// from belrevel.ini.
    /// </summary>
    public class BelrevelDatabase : DatabaseBase
    {
        public BelrevelPRDatabase Irsaliye => new BelrevelPRDatabase(this);

        public BelrevelDELADatabase Adres => new BelrevelDELADatabase(this);

        public BelrevelCUSTOMERDatabase Musteri => new BelrevelCUSTOMERDatabase(this);

        public BelrevelDriverDatabase Driver => new BelrevelDriverDatabase(this);

        protected override string ConnectionString => BelrevelParameters.ConnectionString;
    }
}
