/*
 * Data row keyed by int ID, with a SOFOR column of up to 50 characters and three phone columns of
 * up to 30 characters each.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_SOFORLER
    {
        public int ID { get; set; }
        [MaxLength(50)]
        public string SOFOR { get; set; }
        [MaxLength(30)]
        public string TELEFON1 { get; set; }
        [MaxLength(30)]
        public string TELEFON2 { get; set; }
        [MaxLength(30)]
        public string TELEFON3 { get; set; }
    }
}
