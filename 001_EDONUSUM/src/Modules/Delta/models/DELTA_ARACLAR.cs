/*
 * Plain data holder with an ID, a Plate capped at 13 characters, a float Tare, two short fields
 * and optional TDate and TTime values.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DELTA_ARACLAR
    {
        public long ID { get; set; }
        [MaxLength(13)]
        public string Plate { get; set; }
        public float Tare { get; set; }
        public short FixTare { get; set; }
        public short FixTruck { get; set; }
        public DateTime? TDate { get; set; }
        public DateTime? TTime { get; set; }
    }
}
