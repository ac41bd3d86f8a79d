using System;
using System.Globalization;
using System.Linq;
using E_DONUSUM.Modules.Delta.models;

namespace E_DONUSUM.Modules.Delta.Data
{
    public class DbDeltaNetTartı
    {
        private readonly DeltaDatebase _datebase;

        public DbDeltaNetTartı(DeltaDatebase datebase)
        {
            _datebase = datebase ?? throw new ArgumentNullException(nameof(datebase));   
        }

        /// <summary>
        /// Net goes into a quoted literal with a point as the decimal separator, whatever the
        /// machine's culture. Returns the first matching log row, or null.
        /// </summary>
        public DELTA_NET_TARTI NetIleBul(float net)
        {
            var sql = string.Format(CultureInfo.InvariantCulture, "SELECT * FROM SecondWeightLog WHERE Net = '{0}'" , net);
            return _datebase.ExecuteList<DELTA_NET_TARTI>(sql).FirstOrDefault();
        }
    }
}
