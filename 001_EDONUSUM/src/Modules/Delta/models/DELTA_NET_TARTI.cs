/*
 * Plain record of settable properties with many of the same columns as DELTA_IRSALIYELER but
 * tighter limits: Plate allows 10 characters and the station names 30. Weights and container
 * values are non-nullable floats. It has no driver, material or related-object properties.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DELTA_NET_TARTI
    {
        public Int64 SevkNo { get; set; }
        [MaxLength(10)]
        public string Plate { get; set; }

        /// <summary>
        /// Dates and times are nullable and kept as four separate values, as in DELTA_IRSALIYELER.
        /// </summary>
        public DateTime? GDate { get; set; }
        public DateTime? GTime { get; set; }
        public DateTime? CTime { get; set; }
        public DateTime? CDate { get; set; }

        [MaxLength(30)]
        public string GStationName { get; set; }
        [MaxLength(30)]
        public string CStationName { get; set; }

        [MaxLength(50)]
        public string Firm { get; set; }
        [MaxLength(50)]
        public string Component { get; set; }

        [MaxLength(50)]
        public string Opsiyon1 { get; set; }

        [MaxLength(50)]
        public string Opsiyon2 { get; set; }

        [MaxLength(50)]
        public string Opsiyon3 { get; set; }

        [MaxLength(50)]
        public string Opsiyon4 { get; set; }

        [MaxLength(50)]
        public string Opsiyon5 { get; set; }

        [MaxLength(50)]
        public string Opsiyon6 { get; set; }

        [MaxLength(50)]
        public string Opsiyon7 { get; set; }

        [MaxLength(50)]
        public string Opsiyon8 { get; set; }
        [MaxLength(50)]
        public string Opsiyon9 { get; set; }

        [MaxLength(50)]
        public string Opsiyon10 { get; set; }

        [MaxLength(50)]
        public string Opsiyon11 { get; set; }

        [MaxLength(50)]
        public string Opsiyon12 { get; set; }

        /// <summary>
        /// Unlike the nullable weights in DELTA_IRSALIYELER, these are plain floats, so an unset
        /// weight reads as 0 and cannot be told from a real zero.
        /// </summary>
        public float FirstWeigth { get; set; }

        public float SecondWeigth { get; set; }
        public float Net { get; set; }
        [MaxLength(50)]
        public string KonteynerNo { get; set; }
        public float KonteynerPayload { get; set; }
        public float KonteynerTare { get; set; }
        [MaxLength(25)]
        public string UserName { get; set; }
        /// <summary>
        /// A short flag paired with DeletedUserName and DeletedDate; the flag defaults to 0 while
        /// the date stays null until set.
        /// </summary>
        public short Deleted { get; set; }
        [MaxLength(25)]
        public string DeletedUserName { get; set; }
        public DateTime? DeletedDate { get; set; }
        /// <summary>
        /// Status is a plain int with no range check here and defaults to 0.
        /// </summary>
        public int Status { get; set; }
    }
}
