/*
 * Converts between TimeSpan and Logo's packed int time, and maps DataTable rows onto objects.
 * ToList matches columns to properties once per table. It then sends each mapped cell of each row
 * through ConvertTo, which turns DBNull into a default, unwraps Nullable targets and converts
 * enums and other types.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;

namespace Logo.Core.Extensions
{
    public static class LogoExtensions
    {
        /// <summary>Logo's packed time: hour * 16777216 + minute * 65536 + second * 256.</summary>
        public static int ToLogoInt32(this TimeSpan time) => time.Hours * 16777216 + time.Minutes * 65536 + time.Seconds * 256;

        /// <summary>
        /// Reverses ToLogoInt32 by reading the top three bytes as hour, minute and second, and
        /// ignores the low byte. Example: 14:30:15 packs to 14*16777216 + 30*65536 + 15*256 =
        /// 236850944, and shifting that right by 24, 16 and 8 gives back 14, 30 and 15.
        /// </summary>
        public static TimeSpan ToLogoTime(this int value) => new TimeSpan((value >> 24) & 0xFF, (value >> 16) & 0xFF, (value >> 8) & 0xFF);

        /// <summary>
        /// Maps each row to a new T: columns to writable properties by name (case-insensitive),
        /// DBNull to the default, values converted to the property's type. Columns without a
        /// property (e.g. LOGICALREF1 from joins) are skipped.
        /// </summary>
        public static List<T> ToList<T>(this DataTable table) where T : new()
        {
            var map = new List<KeyValuePair<DataColumn, PropertyInfo>>();
            foreach (DataColumn column in table.Columns)
            {
                var property = typeof(T).GetProperty(column.ColumnName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase);
                // A property that is missing or read-only is left out of the map, so its column is
                // never read.
                if (property != null && property.CanWrite)
                    map.Add(new KeyValuePair<DataColumn, PropertyInfo>(column, property));
            }
            return table.Rows.Cast<DataRow>().Select(row =>
            {
                var item = new T();
                foreach (var pair in map)
                    pair.Value.SetValue(item, ConvertTo(row[pair.Key], pair.Value.PropertyType));
                return item;
            }).ToList();
        }

        internal static object ConvertTo(object value, Type type)
        {
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (value == null || value is DBNull)
                return type.IsValueType && Nullable.GetUnderlyingType(type) == null ? Activator.CreateInstance(type) : null;
            if (target.IsInstanceOfType(value))
                return value;
            if (target.IsEnum)
                return Enum.ToObject(target, Convert.ChangeType(value, Enum.GetUnderlyingType(target)));
            if (target == typeof(string))
                return Convert.ToString(value);
            // A value that cannot be converted makes Convert.ChangeType throw.
            return Convert.ChangeType(value, target);
        }
    }
}
