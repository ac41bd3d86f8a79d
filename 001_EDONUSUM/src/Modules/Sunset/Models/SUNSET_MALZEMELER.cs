/*
 * Data row whose numeric columns are all non-nullable, so STOK, DENSITE and LOGICALREF read 0 when
 * unset. DENSITE is a double, while STOK is a decimal.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_MALZEMELER
    {
        public int ID { get; set; }
        [MaxLength(25)]
        public string MALZEME_NO { get; set; }
        [MaxLength(51)]
        public string MALZEME_ADI { get; set; }
        [MaxLength(25)]
        public string GRUBU { get; set; }
        public decimal STOK { get; set; }
        [MaxLength(100)]
        public string ACIKLAMA { get; set; }
        public double DENSITE { get; set; }
        public int LOGICALREF { get; set; }
    }
}
