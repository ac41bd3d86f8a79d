/*
 * Repositories for one firm's tables. Each one queries through Repository.Where or Db.Query, with
 * the firm's table name in the SQL and every value passed as an @pN parameter.
 */
using System.Collections.Generic;
using System.Linq;
using Logo.Models;
using Logo.Models.Filter;
using Logo.Utils;

namespace Logo.Repositories
{
    public class ClcardRepository : Repository<LG_FFF_CLCARD>
    {
        internal ClcardRepository(SqlDatabase db, string table) : base(db, table) { }

        /// <summary>
        /// Returns every card with that CODE, or an empty list when none has it.
        /// </summary>
        public List<LG_FFF_CLCARD> KodIleBul(string code) => Where("CODE = @p0", code);

        public List<LG_FFF_CLCARD> EIsKoduIleBul(string code) => Where("EDINO = @p0", code);
    }

    public class ItemsRepository : Repository<LG_FFF_ITEMS>
    {
        internal ItemsRepository(SqlDatabase db, string table) : base(db, table) { }

        /// <summary>
        /// Null when no item has the code; with several, which comes first is not fixed, as the
        /// query has no ORDER BY.
        /// </summary>
        public LG_FFF_ITEMS KodIleBul(string code) => Where("CODE = @p0", code).FirstOrDefault();

        public List<LG_FFF_ITEMS> FiltreIleBul(ItemFilterModel filter)
        {
            // "1 = 1" lets each filter join with AND, and it selects every item when all filters
            // are null.
            var conditions = new List<string> { "1 = 1" };
            var args = new List<object>();
            void Add(string column, string value)
            {
                // Only null skips a filter; an empty string still filters for NAME = ''.
                if (value == null) return;
                // Naming the parameter by args.Count before adding keeps @pN equal to its index.
                // With only Name3 and Name4 set, the text is "1 = 1 AND NAME3 = @p0 AND NAME4 =
                // @p1".
                conditions.Add($"{column} = @p{args.Count}");
                args.Add(value);
            }
            Add("NAME", filter.Name);
            Add("NAME3", filter.Name3);
            Add("NAME4", filter.Name4);
            return Db.Query<LG_FFF_ITEMS>($"SELECT * FROM {Table} WHERE {string.Join(" AND ", conditions)} ORDER BY LOGICALREF", args.ToArray());
        }
    }

    public class UnitsetlRepository : Repository<LG_FFF_UNITSETL>
    {
        internal UnitsetlRepository(SqlDatabase db, string table) : base(db, table) { }

        public List<LG_FFF_UNITSETL> BirimSetiReferansiIleBul(int unitSetRef) => Where("UNITSETREF = @p0", unitSetRef);
    }

    public class ShipinfoRepository : Repository<LG_FFF_SHIPINFO>
    {
        internal ShipinfoRepository(SqlDatabase db, string table) : base(db, table) { }

        public List<LG_FFF_SHIPINFO> CariKartReferansiIleBul(int clientRef) => Where("CLIENTREF = @p0", clientRef);
    }

    public class PaylinesRepository : Repository<LG_FFF_PAYLINES>
    {
        internal PaylinesRepository(SqlDatabase db, string table) : base(db, table) { }

        public List<LG_FFF_PAYLINES> OdemePlaniReferansiIleBul(int payPlanRef) => Db.Query<LG_FFF_PAYLINES>($"SELECT * FROM {Table} WHERE PAYPLANREF = @p0 ORDER BY LOGICALREF", payPlanRef);
    }
}
