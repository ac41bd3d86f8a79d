/*
 * Plain record of settable strings: TagID, plate, two reader values, firm, twelve option strings
 * and the Sname, Family and TC fields. Most carry MaxLength limits, but TagID, Sname, Family and
 * TC have none, so annotations set no bound on their length.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    public class DELTA_SOFORLER
    {
        /// <summary>
        /// No attribute here marks TagID as a key, so any key choice has to come from mapping
        /// configured outside this class.
        /// </summary>
        public String TagID { get; set; }

        [MaxLength(15)]
        public String Plate { get; set; }

        [MaxLength(15)]
        public string FirstReader { get; set; }

        [MaxLength(15)]
        public string SecondReader { get; set; }

        /// <summary>
        /// Firm allows 100 characters, twice the limit on the Firm property of DELTA_IRSALIYELER,
        /// so copying a long value across can exceed that limit.
        /// </summary>
        [MaxLength(100)]
        public string Firm { get; set; }

        [MaxLength(50)]
        public string Companent { get; set; }

        [MaxLength(50)]
        public string Opt1 { get; set; }

        [MaxLength(50)]
        public string Opt2 { get; set; }

        [MaxLength(50)]
        public string Opt3 { get; set; }

        [MaxLength(50)]
        public string Opt4 { get; set; }

        [MaxLength(50)]
        public string Opt5 { get; set; }

        [MaxLength(50)]
        public string Opt6 { get; set; }

        [MaxLength(50)]
        public string Opt7 { get; set; }

        [MaxLength(50)]
        public string Opt8 { get; set; }

        [MaxLength(50)]
        public string Opt9 { get; set; }

        [MaxLength(50)]
        public string Opt10 { get; set; }

        [MaxLength(50)]
        public string Opt11 { get; set; }

        [MaxLength(50)]
        public string Opt12 { get; set; }

        public String Sname { get; set; }

        
        public String Family { get; set; }

        public String TC { get; set; }
    }
}
