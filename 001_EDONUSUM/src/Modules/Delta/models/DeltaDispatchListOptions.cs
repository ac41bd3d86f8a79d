/*
 * Holds an optional date range and two booleans. The memberwise copy made by Clone is fully
 * independent because every member is a value type.
 */
using System;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DeltaDispatchListOptions : ICloneable
    {
        public DateTime? StartDate { get; set; }

        public DateTime? EndDate { get; set; }

        public bool IslenenCariGosterme { get; set; }

        public bool IslenenIrsalityeGosterme { get; set; }

        public object Clone()
        {
            return MemberwiseClone();
        }
    }
}
