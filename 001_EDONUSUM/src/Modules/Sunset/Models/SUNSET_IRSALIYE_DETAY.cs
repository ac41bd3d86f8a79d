/*
 * Data row for one detail line with int ID and IRSALIYE_ID columns; IRSALIYE_ID has the same type
 * as SUNSET_IRSALIYELER.ID. PERYOT and SILO_NO are non-nullable shorts that read 0 when unset,
 * while the quantity columns are nullable.
 */
using Logo.Modules.EInvoice;
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Models
{
    public class SUNSET_IRSALIYE_DETAY
    {
        public int ID { get; set; }

        public int IRSALIYE_ID { get; set; }

        public short PERYOT { get; set; }

        [MaxLength(25)]
        public string MALZEME_NO { get; set; }

        [MaxLength(51)]
        public string MALZEME_ADI { get; set; }

        [MaxLength(25)]
        public string MALZEME_GRUBU { get; set; }

        public short SILO_NO { get; set; }

        public decimal? RECETE_MIKTARI { get; set; }

        public decimal? HEDEF { get; set; }

        public decimal? MIKTAR { get; set; }

        public decimal? MANUEL { get; set; }

        public decimal? NEM { get; set; }

        /// <summary>
        /// GERIDONUSUM is decimal but GERIDONUSUM_MIKTAR is int, so assigning one to the other
        /// needs a conversion.
        /// </summary>
        public decimal? GERIDONUSUM { get; set; }

        public int? GERIDONUSUM_MIKTAR { get; set; }

        public int? AGREGA_SUYU { get; set; }

        public int? SU_DUZELTME { get; set; }

        public DateTime? ZAMAN { get; set; }
    }
}
