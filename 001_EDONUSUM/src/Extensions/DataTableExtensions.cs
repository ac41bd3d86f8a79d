/*
 * Converts a string to a nullable value type through its TypeDescriptor converter. Null, empty or
 * whitespace input, or a conversion that throws, yields null: "42" gives 42 as int?, while "abc"
 * gives null.
 */
using System;
using System.ComponentModel;

namespace E_DONUSUM.Extensions
{
    public static class DataTableExtensions
    {
        public static T? ToNullable<T>(this string s) where T: struct
        {
            var result = new T?(); // default

            try
            {
                if (!string.IsNullOrEmpty(s) && s.Trim().Length > 0)
                {
                    TypeConverter conv = TypeDescriptor.GetConverter(typeof(T));
                    result = (T)conv.ConvertFrom(s);
                }
            }
            catch
            {
                // ignored
            }

            return result;
        }
    }
}
