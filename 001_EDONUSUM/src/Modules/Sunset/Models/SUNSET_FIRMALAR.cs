/*
 * Data row with an int ID key and text columns such as CARINO, ADI, ADRES1 and VERGI_NO, each
 * limited by MaxLength. SUNSET_IRSALIYELER links to this type through its MUSTERI property.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_FIRMALAR
    {
        public int ID { get; set; }

        [MaxLength(1)]
        public string TIPI { get; set; }

        /// <summary>
        /// Holds at most 17 characters, while SUNSET_IRSALIYELER.MUSTERI_CARINO allows 20, so a
        /// value there can be longer than any CARINO here.
        /// </summary>
        [MaxLength(17)]
        public string CARINO { get; set; }

        [MaxLength(201)]
        public string ADI { get; set; }

        [MaxLength(201)]
        public string ADRES1 { get; set; }

        [MaxLength(201)]
        public string ADRES2 { get; set; }

        [MaxLength(21)]
        public string KENT { get; set; }

        [MaxLength(51)]
        public string ILCE { get; set; }

        [MaxLength(11)]
        public string POSTA_KODU { get; set; }

        [MaxLength(31)]
        public string VERGI_DAIRESI { get; set; }

        [MaxLength(16)]
        public string VERGI_NO { get; set; }

        [MaxLength(51)]
        public string TELEFON_1 { get; set; }

        [MaxLength(51)]
        public string TELEFON_2 { get; set; }

        [MaxLength(30)]
        public string TELEFON_3 { get; set; }

        [MaxLength(51)]
        public string FAX { get; set; }

        /// <summary>
        /// Single-character code, like TIPI; nothing here restricts which character it holds.
        /// </summary>
        [MaxLength(1)]
        public string RISKLI { get; set; }

        [MaxLength(100)]
        public string ACIKLAMA { get; set; }

        [MaxLength(50)]
        public string DUZENLEYEN { get; set; }

        public DateTime? DUZENLEME_TARIHI { get; set; }

        [MaxLength(20)]
        public string P_KUTU_KOD { get; set; }

        [MaxLength(20)]
        public string P_KUTUSU { get; set; }

        /// <summary>
        /// Nullable, unlike ID, so a row may exist without this reference.
        /// </summary>
        public int? LOGICALREF { get; set; }

        [MaxLength(12)]
        public string EDINO { get; set; }
    }
}
