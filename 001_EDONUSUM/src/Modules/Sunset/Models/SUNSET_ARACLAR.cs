/*
 * Plain data row with an int ID key; every other numeric column is nullable, so any of them may be
 * absent. Each MaxLength gives the longest value a string column accepts, for example 13
 * characters for PLAKA.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_ARACLAR
    {
        public int ID { get; set; }
        public int? TASERON_ID { get; set; }
        public int? ARAC_NO { get; set; }
        [MaxLength(13)]
        public string PLAKA { get; set; }
        [MaxLength(10)]
        public string ARAC_TIPI { get; set; }
        [MaxLength(20)]
        public string MARKA { get; set; }
        [MaxLength(20)]
        public string MODEL { get; set; }
        public decimal? KAPASITE { get; set; }
        public int? DARA { get; set; }
        public int? KM { get; set; }
        public decimal? MIKTAR { get; set; }
        public int? SOFOR_ID { get; set; }
        [MaxLength(50)]
        public string DUZENLEYEN { get; set; }
        public DateTime? DUZENLEME_TARIHI { get; set; }
        /// <summary>
        /// The three operator references sit in separate nullable columns, so a fourth would need
        /// another property.
        /// </summary>
        public int? POMPA_OPERATOR1 { get; set; }
        public int? POMPA_OPERATOR2 { get; set; }
        public int? POMPA_OPERATOR3 { get; set; }
    }
}
