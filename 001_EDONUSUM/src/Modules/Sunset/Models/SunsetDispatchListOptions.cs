/*
 * Filter settings made of an optional date range and two flags. Clone returns a shallow copy,
 * which is still independent because every member is a value type.
 */
using System;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SunsetDispatchListOptions : ICloneable
    {
        public DateTime? StartDate { get; set; }
        public DateTime? EndDate { get; set; }
        public bool IslenenCariGosterme { get; set; }
        public bool IslenenIrsalityeGosterme { get; set; }

        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }
}
