/*
 * Row classes for the CLCARD, ITEMS, UNITSETL, SHIPINFO, PAYPLANS and PAYLINES tables of a firm.
 * Scalar properties are named after columns. PAYPLAN and PAYLINES hold related objects; ToList
 * fills them only when a column has exactly that name and otherwise leaves them null.
 */
using System.Collections.Generic;

namespace Logo.Models
{
    public class LG_FFF_CLCARD
    {
        public int LOGICALREF { get; set; }
        public string CODE { get; set; }
        public string DEFINITION_ { get; set; }
        public string EDINO { get; set; }
        public short ACCEPTEINV { get; set; }
        public int PAYMENTREF { get; set; }
        public string TAXNR { get; set; }
        public string TAXOFFICE { get; set; }
        public string TCKNO { get; set; }
        public string ADDR1 { get; set; }
        public string CITY { get; set; }
        public string TOWN { get; set; }
        public string COUNTRY { get; set; }
        public string POSTCODE { get; set; }

        public LG_FFF_PAYPLANS PAYPLAN { get; set; }

        /// <summary>
        /// True only when ACCEPTEINV is exactly 1; 0, a DBNull mapped to 0, or any other code gives
        /// false.
        /// </summary>
        public bool EFaturaMukellefiMi() => ACCEPTEINV == 1;
    }

    public class LG_FFF_ITEMS
    {
        public int LOGICALREF { get; set; }
        public string CODE { get; set; }
        public string NAME { get; set; }
        public string NAME3 { get; set; }
        public string NAME4 { get; set; }
        /// <summary>
        /// Matches UNITSETL.UNITSETREF, the column that UnitsetlRepository.BirimSetiReferansiIleBul
        /// searches.
        /// </summary>
        public int UNITSETREF { get; set; }
        public double VAT { get; set; }
    }

    public class LG_FFF_UNITSETL
    {
        public int LOGICALREF { get; set; }
        public int UNITSETREF { get; set; }
        public string CODE { get; set; }
        public string NAME { get; set; }
        public string GLOBALCODE { get; set; }
        public short MAINUNIT { get; set; }
    }

    public class LG_FFF_SHIPINFO
    {
        public int LOGICALREF { get; set; }
        /// <summary>
        /// The column that ShipinfoRepository.CariKartReferansiIleBul searches.
        /// </summary>
        public int CLIENTREF { get; set; }
        public string CODE { get; set; }
        public string NAME { get; set; }
        public string TITLE { get; set; }
        public string ADDR1 { get; set; }
        public string CITY { get; set; }
        public string TOWN { get; set; }
        public string POSTCODE { get; set; }
        public string COUNTRYCODE { get; set; }
        public string COUNTRY { get; set; }
        public string TCKNO { get; set; }
        public int SHIPENDTIME1 { get; set; }
    }

    public class LG_FFF_PAYPLANS
    {
        public int LOGICALREF { get; set; }
        public string CODE { get; set; }
        public string DEFINITION_ { get; set; }

        public List<LG_FFF_PAYLINES> PAYLINES { get; set; }
    }

    public class LG_FFF_PAYLINES
    {
        public int LOGICALREF { get; set; }
        /// <summary>
        /// The column that PaylinesRepository.OdemePlaniReferansiIleBul searches, returning lines
        /// ordered by LOGICALREF.
        /// </summary>
        public int PAYPLANREF { get; set; }
        public short PAYMENTTYPE { get; set; }
        /// <summary>
        /// Day, month and year are strings, so ConvertTo turns any numeric cell read for them into
        /// its text.
        /// </summary>
        public string DAY_ { get; set; }
        public string MOUNTH { get; set; }
        public string YEAR_ { get; set; }
    }
}
