/*
 * Holds one record as settable properties: a 64-bit SevkNo, plate, separate date and time values,
 * station and firm names, twelve option strings, weights, container values, deletion fields, and
 * driver and material text. It also holds references to related Delta models. It has no logic of
 * its own. The DataAnnotations MaxLength attributes give upper string lengths that validators or
 * mappers honouring them can enforce; properties without one are unbounded by annotation.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DELTA_IRSALIYELER
    {
        public Int64 SevkNo { get; set; }

        [MaxLength(15)]
        public string Plate { get; set; }

        /// <summary>
        /// Date and time parts are separate nullable DateTime properties, so any one of them can be
        /// missing without the others.
        /// </summary>
        public DateTime? GDate { get; set; }
        public DateTime? GTime { get; set; }
        public DateTime? CTime { get; set; }
        public DateTime? CDate { get; set; }

        [MaxLength(50)]
        public string GStationName { get; set; }

        [MaxLength(50)]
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
        /// FirstWeight, SecondWeight and Net are nullable, so an unset weight stays null.
        /// KonteynerPayload and KonteynerTare are plain floats and read as 0 when unset.
        /// </summary>
        public float? FirstWeight { get; set; }
        public int? SecondWeight { get; set; }
        public float? Net { get; set; }
        public string KonteynerNo { get; set; }
        public float KonteynerPayload { get; set; }
        public float KonteynerTare { get; set; }

        [MaxLength(25)]
        public string UserName { get; set; }

        /// <summary>
        /// A 16-bit integer rather than a bool; DeletedUserName and DeletedDate sit beside it, and
        /// only the date is nullable.
        /// </summary>
        public Int16 Deleted { get; set; }

        [MaxLength(25)]
        public string DeletedUserName { get; set; }

        public DateTime? DeletedDate { get; set; }
        public int Status { get; set; }
        public string Surucu { get; set; }
        /// <summary>
        /// Of these doubles only NetTarti is nullable; the others default to 0, so an unset value
        /// cannot be told from a real zero.
        /// </summary>
        public double NetAgirlik { get; set; }
        public double ilkTArti { get; set; }
        public Nullable<double> NetTarti { get; set; }
        public double ikinciTarti { get; set; }
        public string CariNo { get; set; }
        public string CariName { get; set; }

        public String Sname { get; set; }
        public string TC { get; set; }
        public string Family { get; set; }

        public String MalzemeAdi { get; set; }

        public String MalzemeKodu { get; set; }
        #region 
        /// <summary>
        /// These object references start null and nothing in this class fills them; IRSALIYELER
        /// lets one record hold a list of records of its own type.
        /// </summary>
        public DELTA_ARACLAR ARAC { get; set; }
        public DELTA_FIRMALAR Firmalar { get; set; }
        public List<DELTA_MALZEME> Malzemeler { get; set; }
        public List<DELTA_SOFORLER> soforler { get; set; }
        public IList<DELTA_IRSALIYELER> IRSALIYELER { get; set; }
            
        #endregion


    }
}
