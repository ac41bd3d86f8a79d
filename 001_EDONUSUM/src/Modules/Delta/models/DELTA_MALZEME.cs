/*
 * Three settable string properties, each capped at 50 characters by a DataAnnotations MaxLength
 * attribute, with no other logic.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DELTA_MALZEME
    {
        [MaxLength(50)]
        public string ldent { get; set; }

        [MaxLength(50)]
        public string Name { get; set; }

        [MaxLength(50)]
        public string Description { get; set; }
    }
}
