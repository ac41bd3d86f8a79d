/*
 * Row classes for the system tables L_CAPIFIRM, L_CAPIPERIOD and L_LDOCNUM, with one property per
 * column so ToList can fill them by name.
 */
using System;

namespace Logo.Models
{
    public class L_CAPIFIRM
    {
        public int LOGICALREF { get; set; }
        public short NR { get; set; }
        public string NAME { get; set; }
        public string TITLE { get; set; }
        public string TAXNR { get; set; }
        public string TAXOFF { get; set; }
        public string STREET { get; set; }
        public string CITY { get; set; }
        public string TOWN { get; set; }
        public string COUNTRY { get; set; }
        public string POSTCODE { get; set; }

        /// <summary>
        /// Firm 1 named ABC shows as "001 - ABC"; a number above 999 keeps all its digits.
        /// </summary>
        public override string ToString() => $"{NR:000} - {NAME}";
    }

    public class L_CAPIPERIOD
    {
        public int LOGICALREF { get; set; }
        public short NR { get; set; }
        public short FIRMNR { get; set; }
        public DateTime BEGDATE { get; set; }
        public DateTime ENDDATE { get; set; }

        /// <summary>
        /// Shows the two-digit period number followed by the begin and end dates in dd.MM.yyyy
        /// form.
        /// </summary>
        public override string ToString() => $"{NR:00} ({BEGDATE:dd.MM.yyyy} - {ENDDATE:dd.MM.yyyy})";
    }

    /// <summary>
    /// Number template. DOCTYP: 1 invoice (DOCIDEN = INVOICE_TRCODE), 2 dispatch (DOCIDEN =
    /// STFICHE_TRCODE), 3 e-invoice/e-archive (DOCIDEN 1 e-invoice, 2 e-archive, 3 e-archive
    /// internet), 4 e-dispatch.
    /// </summary>
    public class L_LDOCNUM
    {
        public int LOGICALREF { get; set; }
        public short FIRMNR { get; set; }
        public short DOCTYP { get; set; }
        public short DOCIDEN { get; set; }
        public string FIRSTNUM { get; set; }
        /// <summary>
        /// Text, not a number; SonNumarayiAta replaces it only with a value that sorts higher as
        /// text.
        /// </summary>
        public string LASTASGND { get; set; }
        public DateTime EFFSDATE { get; set; }
        public DateTime EFFEDATE { get; set; }
    }
}
