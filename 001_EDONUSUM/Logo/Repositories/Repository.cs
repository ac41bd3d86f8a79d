using System.Collections.Generic;
using System.Linq;
using Logo.Utils;

namespace Logo.Repositories
{
    /// <summary>Rows of one Logo table as T; the row key is LOGICALREF.</summary>
    public class Repository<T> where T : new()
    {
        internal readonly SqlDatabase Db;
        internal readonly string Table;

        internal Repository(SqlDatabase db, string table)
        {
            Db = db;
            Table = table;
        }

        internal List<T> Where(string condition, params object[] args) => Db.Query<T>($"SELECT * FROM {Table} WHERE {condition}", args);

        internal T Last(string condition, params object[] args) => Db.Query<T>($"SELECT TOP 1 * FROM {Table} WHERE {condition} ORDER BY LOGICALREF DESC", args).FirstOrDefault();

        public T ReferansIleBul(int logicalRef) => Where("LOGICALREF = @p0", logicalRef).FirstOrDefault();

        /// <summary>Inserts the row and sets the item's LOGICALREF.</summary>
        public void Ekle(T item)
        {
            typeof(T).GetProperty("LOGICALREF").SetValue(item, Db.Insert(Table, item));
        }

        /// <summary>Writes the row by its LOGICALREF; returns the rows affected.</summary>
        public int Guncelle(T item) => Db.Update(Table, item, (int)typeof(T).GetProperty("LOGICALREF").GetValue(item));
    }
}
