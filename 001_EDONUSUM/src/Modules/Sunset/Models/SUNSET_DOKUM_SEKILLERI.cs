/*
 * Lookup row of three short strings. DOKUM has the same two-character limit as
 * SUNSET_IRSALIYELER.DOKUM, and POMPA holds a single character.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_DOKUM_SEKILLERI
    {
        [MaxLength(2)]
        public string DOKUM { get; set; }
        [MaxLength(20)]
        public string DOKUM_SEKLI { get; set; }
        [MaxLength(1)]
        public string POMPA { get; set; }
    }
}
