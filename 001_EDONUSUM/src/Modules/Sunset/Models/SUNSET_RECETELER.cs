/*
 * Data row with an int ID key, mostly text columns capped by MaxLength, and nullable numeric
 * references. Many names and lengths match the BETON_* columns of SUNSET_IRSALIYELER, such as
 * AGREGA, KIVAM and CEVRE at 51 characters and DMAX, DMIN and BIRIM_HACIM at 10.
 * SUNSET_IRSALIYELER carries a RECETE_ID of the same type as ID here.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_RECETELER
    {
        public int ID { get; set; }
        [MaxLength(25)]
        public string RECETE_NO { get; set; }
        [MaxLength(51)]
        public string ADI { get; set; }
        [MaxLength(51)]
        public string GRUBU { get; set; }
        [MaxLength(51)]
        public string TURU { get; set; }
        [MaxLength(25)]
        public string KODU { get; set; }
        [MaxLength(51)]
        public string AGREGA { get; set; }
        [MaxLength(10)]
        public string DMAX { get; set; }
        [MaxLength(10)]
        public string DMIN { get; set; }
        [MaxLength(51)]
        public string GRADASYON { get; set; }
        [MaxLength(51)]
        public string KIVAM { get; set; }
        [MaxLength(51)]
        public string CEVRE { get; set; }
        /// <summary>
        /// Allows 51 characters, whereas DOKUM in SUNSET_IRSALIYELER and SUNSET_DOKUM_SEKILLERI
        /// allows 2, so a value from here may exceed the limit there.
        /// </summary>
        [MaxLength(51)]
        public string DOKUM { get; set; }
        [MaxLength(51)]
        public string KLORUR { get; set; }
        [MaxLength(10)]
        public string BIRIM_HACIM { get; set; }
        [MaxLength(10)]
        public string SU_CIMENTO { get; set; }
        [MaxLength(51)]
        public string OZEL { get; set; }
        [MaxLength(100)]
        public string ACIKLAMA { get; set; }
        /// <summary>
        /// The PARAMETRE slots differ in type: 1 is decimal, 2 through 10 are strings of up to 10
        /// characters, and 11 through 13 are shorts.
        /// </summary>
        public decimal? PARAMETRE_1 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_2 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_3 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_4 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_5 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_6 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_7 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_8 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_9 { get; set; }
        [MaxLength(10)]
        public string PARAMETRE_10 { get; set; }
        public short? PARAMETRE_11 { get; set; }
        public short? PARAMETRE_12 { get; set; }
        public short? PARAMETRE_13 { get; set; }
        [MaxLength(4)]
        public string TESIS_KODU { get; set; }
        [MaxLength(50)]
        public string TESIS { get; set; }
        public int? LOGICALREF { get; set; }
        public int? ITEMREF { get; set; }
        public int? REVREF { get; set; }
        [MaxLength(25)]
        public string REVIZYON { get; set; }
        /// <summary>
        /// Nullable short, so it may hold null as well as any numeric value.
        /// </summary>
        public short? AKTIF { get; set; }
    }
}
