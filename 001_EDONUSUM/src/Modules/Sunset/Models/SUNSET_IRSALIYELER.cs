/*
 * Data row keyed by int ID that combines its own columns with objects and lists attached to it.
 * Almost every column is nullable, so code reading it must allow null for dates, quantities and
 * references. ARAC, DOKUM_SEKLI and MUSTERI each point to a single SUNSET_ARACLAR,
 * SUNSET_DOKUM_SEKILLERI or SUNSET_FIRMALAR row. Detaylar and Malzemeler hold
 * SUNSET_IRSALIYE_DETAY and SUNSET_MALZEMELER rows. This class fills none of these itself.
 */
using Logo.Models;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_IRSALIYELER
    {
        public int ID { get; set; }
        [MaxLength(15)]
        public string IRSALIYE_NO { get; set; }
        public DateTime? TARIH { get; set; }
        public DateTime? BASLAMA { get; set; }
        public DateTime? BITIS { get; set; }
        /// <summary>
        /// MIKTAR, ZAYI_MIKTAR and NET_MIKTAR are stored separately and nothing here derives one
        /// from the others, so each must be set on its own.
        /// </summary>
        public decimal? MIKTAR { get; set; }
        [MaxLength(15)]
        public string KBI { get; set; }
        public decimal? KBM { get; set; }
        [MaxLength(15)]
        public string DBI { get; set; }
        public decimal? DBM { get; set; }
        public decimal? ZAYI_MIKTAR { get; set; }
        public decimal? NET_MIKTAR { get; set; }
        [MaxLength(20)]
        public string POMPA_PLAKA { get; set; }
        [MaxLength(2)]
        public string DOKUM { get; set; }
        [MaxLength(50)]
        public string OPERATOR { get; set; }
        [MaxLength(50)]
        public string TESLIM_EDEN { get; set; }
        [MaxLength(50)]
        public string TESLIM_ALAN { get; set; }
        [MaxLength(50)]
        public string KONTROL { get; set; }
        [MaxLength(4)]
        public string TESIS_KODU { get; set; }
        public int? DIPNOT_ID { get; set; }
        public DateTime? DONUS_ZAMANI { get; set; }
        public decimal? YOL { get; set; }
        /// <summary>
        /// Allows 20 characters, three more than SUNSET_FIRMALAR.CARINO.
        /// </summary>
        [MaxLength(20)]
        public string MUSTERI_CARINO { get; set; }
        /// <summary>
        /// The BETON_* columns share their lengths with the matching SUNSET_RECETELER columns, for
        /// example 51 for BETON_AGREGA and AGREGA, and 10 for BETON_DMAX and DMAX.
        /// </summary>
        [MaxLength(51)]
        public string BETON_TURU { get; set; }
        [MaxLength(25)]
        public string BETON_KODU { get; set; }
        [MaxLength(51)]
        public string BETON_ADI { get; set; }
        [MaxLength(51)]
        public string BETON_GRUBU { get; set; }
        [MaxLength(51)]
        public string BETON_AGREGA { get; set; }
        [MaxLength(51)]
        public string BETON_GRADASYON { get; set; }
        [MaxLength(51)]
        public string BETON_KIVAMI { get; set; }
        [MaxLength(51)]
        public string BETON_CEVRE { get; set; }
        [MaxLength(51)]
        public string BETON_KLORUR { get; set; }
        [MaxLength(51)]
        public string BETON_OZEL { get; set; }
        [MaxLength(10)]
        public string BETON_DMAX { get; set; }
        [MaxLength(10)]
        public string BETON_DMIN { get; set; }
        [MaxLength(10)]
        public string BETON_SU_CIMENTO_ORANI { get; set; }
        [MaxLength(10)]
        public string BETON_BIRIM_HACIM { get; set; }
        [MaxLength(100)]
        public string BETON_ACIKLAMA { get; set; }
        [MaxLength(13)]
        public string KAMYON_PLAKA { get; set; }
        /// <summary>
        /// KAMYON_DOLU, KAMYON_BOS and KAMYON_NET are independent int columns, and nothing here
        /// computes one from the others.
        /// </summary>
        public int? KAMYON_DOLU { get; set; }
        public int? KAMYON_BOS { get; set; }
        public int? KAMYON_NET { get; set; }
        public DateTime? KAMYON_KANTAR_GIRIS { get; set; }
        [MaxLength(50)]
        public string KAMYON_SOFOR { get; set; }
        public int? KAMYON_IADE { get; set; }
        public int? KAMYON_IADE_NET { get; set; }
        public int? SANTIYE_ID { get; set; }
        public int? SIPARIS_ID { get; set; }
        public int? RECETE_ID { get; set; }
        public int? SOFOR_ID { get; set; }
        public int? POMPA_OPERATOR { get; set; }
        public short? STATUS { get; set; }
        /// <summary>
        /// LOGICALREF through STFICHEREF4 are nullable int references, with four separate
        /// STFICHEREF slots rather than a list.
        /// </summary>
        public int? LOGICALREF { get; set; }
        public int? PROREF { get; set; }
        public int? CLIENTREF { get; set; }
        public int? SHIPINFOREF { get; set; }
        public int? REVREF { get; set; }
        public int? ITEMREF { get; set; }
        public int? ORFICHEREF { get; set; }
        public int? ORFLINEREF { get; set; }
        public short? SOURCEINDEX { get; set; }
        public short? BRANCH { get; set; }
        public short? FACTORYNR { get; set; }
        public int? STFICHEREF1 { get; set; }
        public int? STFICHEREF2 { get; set; }
        public int? STFICHEREF3 { get; set; }
        public int? STFICHEREF4 { get; set; }
        public DateTime? LOCALTIME { get; set; }
        public DateTime? LOGOTIME { get; set; }
        /// <summary>
        /// Not nullable, unlike the columns above, so it reads 0 until set.
        /// </summary>
        public decimal ToplamSiparisMiktari { get; set; }
        public SUNSET_ARACLAR ARAC { get; set; }
        /// <summary>
        /// DOKUM_SEKLI holds the whole lookup row, while the DOKUM column above keeps only the
        /// two-character code.
        /// </summary>
        public SUNSET_DOKUM_SEKILLERI DOKUM_SEKLI { get; set; }
        public SUNSET_FIRMALAR MUSTERI { get; set; }
        /// <summary>
        /// Both lists stay null until assigned, not empty, because neither has an initializer;
        /// check for null before iterating.
        /// </summary>
        public List<SUNSET_IRSALIYE_DETAY> Detaylar { get; set; }
        public List<SUNSET_MALZEMELER> Malzemeler { get; set; }
    }
}
