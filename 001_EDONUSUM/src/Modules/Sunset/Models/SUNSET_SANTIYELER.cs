/*
 * Data row keyed by int ID, with a MUSTERI_ID of the same type as SUNSET_FIRMALAR.ID, address and
 * phone text columns, and a nullable MESAFE. SUNSET_IRSALIYELER refers to rows like this through
 * SANTIYE_ID.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_SANTIYELER
    {
        public int ID { get; set; }
        /// <summary>
        /// Not nullable, so a row always holds a value, which is 0 if it was never set.
        /// </summary>
        public int MUSTERI_ID { get; set; }
        [MaxLength(25)]
        public string SANTIYE_CARINO { get; set; }
        [MaxLength(51)]
        public string ADI { get; set; }
        [MaxLength(201)]
        public string ADRES1 { get; set; }
        [MaxLength(201)]
        public string ADRES2 { get; set; }
        [MaxLength(21)]
        public string KENT { get; set; }
        [MaxLength(51)]
        public string ILCE { get; set; }
        public decimal? MESAFE { get; set; }
        [MaxLength(16)]
        public string TELEFON1 { get; set; }
        [MaxLength(16)]
        public string TELEFON2 { get; set; }
        [MaxLength(16)]
        public string FAX { get; set; }
        [MaxLength(50)]
        public string DUZENLEYEN { get; set; }
        public DateTime? DUZENLEME_TARIHI { get; set; }
        public int? LOGICALREF { get; set; }
    }
}
