/*
 * Row classes for the period tables INVOICE, STFICHE, STLINE, CLFLINE, PAYTRANS, EINVOICEDET,
 * EARCHIVEDET and PERDOC. Enum-typed properties get the stored short through ConvertTo's enum
 * branch. A DBNull in an enum, number or date becomes 0 or DateTime.MinValue rather than null,
 * since none of the value properties is Nullable. The properties after the scalar columns hold
 * related rows or lists, and ToList sets them only when a column shares their name.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace Logo.Models
{
    public class LG_FFF_PP_INVOICE
    {
        public int LOGICALREF { get; set; }
        public INVOICE_TRCODE TRCODE { get; set; }
        /// <summary>
        /// InvoiceRepository.KullanilabilirFaturaNumarasiUret checks this column for free numbers,
        /// and Guncelle copies it into the number template's LASTASGND.
        /// </summary>
        public string FICHENO { get; set; }
        public string DOCODE { get; set; }
        public DateTime DATE_ { get; set; }
        /// <summary>
        /// An int, not a time; if it uses the packed form of ToLogoInt32, ToLogoTime turns it back
        /// into a TimeSpan.
        /// </summary>
        public int TIME_ { get; set; }
        public DateTime DOCDATE { get; set; }
        public int CLIENTREF { get; set; }
        public short CANCELLED { get; set; }
        public short ACCOUNTED { get; set; }
        /// <summary>
        /// InvoiceRepository's SonEklenen methods pick the last invoice by this column, for example
        /// EINVOICE = 1 for e-invoices.
        /// </summary>
        public INVOICE_EINVOICE EINVOICE { get; set; }
        public INVOICE_PROFILEID PROFILEID { get; set; }
        /// <summary>
        /// A plain short here, while LG_FFF_PP_EINVOICEDET.ESTATUS uses EINVOICESTATUS.
        /// </summary>
        public short ESTATUS { get; set; }
        public short INSTEADOFDESP { get; set; }
        public string GUID { get; set; }
        /// <summary>
        /// Amounts are double, so a decimal cell goes through Convert.ChangeType into double.
        /// </summary>
        public double TOTALVAT { get; set; }
        public double TOTALDISCOUNTED { get; set; }
        public double GROSSTOTAL { get; set; }
        public double NETTOTAL { get; set; }
        public short TRCURR { get; set; }
        public double TRRATE { get; set; }
        public double TRNET { get; set; }
        public double REPORTRATE { get; set; }
        public double REPORTNET { get; set; }
        public int PAYDEFREF { get; set; }
        public string GENEXP1 { get; set; }
        public string GENEXP2 { get; set; }
        public string GENEXP3 { get; set; }
        public string GENEXP4 { get; set; }

        public LG_FFF_CLCARD CLCARD { get; set; }
        public LG_FFF_PP_STFICHE STFICHE { get; set; }
        /// <summary>
        /// List properties start as null, not empty.
        /// </summary>
        public List<LG_FFF_PP_STLINE> STLINES { get; set; }
        public LG_FFF_PP_CLFLINE CLFLINE { get; set; }
        public List<LG_FFF_PP_PAYTRANS> PAYTRANS { get; set; }
        public LG_FFF_PP_EINVOICEDET EINVOICEDET { get; set; }
        public LG_FFF_PP_EARCHIVEDET EARCHIVEDET { get; set; }
    }

    public class LG_FFF_PP_STFICHE
    {
        public int LOGICALREF { get; set; }
        /// <summary>
        /// Only 2 has names in STFICHE_GRPCODE; other group codes map to unnamed values.
        /// </summary>
        public STFICHE_GRPCODE GRPCODE { get; set; }
        public STFICHE_TRCODE TRCODE { get; set; }
        public IOCODE IOCODE { get; set; }
        public string FICHENO { get; set; }
        public DateTime DATE_ { get; set; }
        public int FTIME { get; set; }
        public DateTime SHIPDATE { get; set; }
        public int SHIPTIME { get; set; }
        public DateTime DOCDATE { get; set; }
        public int DOCTIME { get; set; }
        /// <summary>
        /// StficheRepository.FaturaReferansiIleBul finds the fiche by this column and returns only
        /// the first match.
        /// </summary>
        public int INVOICEREF { get; set; }
        public string INVNO { get; set; }
        public int CLIENTREF { get; set; }
        public string GUID { get; set; }
        public short EDESPATCH { get; set; }
        public int SHIPINFOREF { get; set; }
        public string SHPAGNCOD { get; set; }
        public short SOURCEINDEX { get; set; }
        public short BRANCH { get; set; }
        /// <summary>
        /// Same enum as the invoice's EINVOICE, so its aliases and shared values apply here too.
        /// </summary>
        public INVOICE_EINVOICE EINVOICE { get; set; }
        public short ACCOUNTED { get; set; }

        public LG_FFF_CLCARD CLCARD { get; set; }
        public List<LG_FFF_PP_STLINE> STLINES { get; set; }
        public LG_FFF_PP_EINVOICEDET EINVOICEDET { get; set; }
        public LG_FFF_PP_PERDOC DetayliBilgi { get; set; }
        public LG_FFF_SHIPINFO SHIPINFO { get; set; }
    }

    public class LG_FFF_PP_STLINE
    {
        public int LOGICALREF { get; set; }
        public int STFICHEREF { get; set; }
        public int INVOICEREF { get; set; }
        public int STOCKREF { get; set; }
        /// <summary>
        /// LINETYPE 0 has three names, so a DBNull line type reads as Material and its aliases.
        /// </summary>
        public STLINE_LINETYPE LINETYPE { get; set; }
        public short TRCODE { get; set; }
        public IOCODE IOCODE { get; set; }
        public DateTime DATE_ { get; set; }
        public int FTIME { get; set; }
        public short STFICHELNNO { get; set; }
        public short INVOICELNNO { get; set; }
        public int CLIENTREF { get; set; }
        public double AMOUNT { get; set; }
        public double PRICE { get; set; }
        public double TOTAL { get; set; }
        public int UOMREF { get; set; }
        public int USREF { get; set; }
        public double UINFO1 { get; set; }
        public double UINFO2 { get; set; }
        public double VAT { get; set; }
        public double VATAMNT { get; set; }
        public double VATMATRAH { get; set; }
        public short YEAR_ { get; set; }
        public short MONTH_ { get; set; }
        public short SOURCECOSTGRP { get; set; }
        public string GUID { get; set; }

        public LG_FFF_ITEMS ITEMS { get; set; }
        public LG_FFF_UNITSETL UNITSETL { get; set; }
    }

    public class LG_FFF_PP_CLFLINE
    {
        public int LOGICALREF { get; set; }
        public int CLIENTREF { get; set; }
        public int SOURCEFREF { get; set; }
        public short TRCODE { get; set; }
        public string TRANNO { get; set; }
        public DateTime DATE_ { get; set; }
        public int FTIME { get; set; }
        public double AMOUNT { get; set; }
        public short TRCURR { get; set; }
        public double TRRATE { get; set; }
        public double TRNET { get; set; }
        public double REPORTRATE { get; set; }
        public double REPORTNET { get; set; }
        public string GUID { get; set; }
    }

    public class LG_FFF_PP_PAYTRANS
    {
        public int LOGICALREF { get; set; }
        public int CARDREF { get; set; }
        public int FICHEREF { get; set; }
        /// <summary>
        /// PAYTRANS rows with module 5 read as BORC_ALACAK; other modules keep only their number.
        /// </summary>
        public MODULENR MODULENR { get; set; }
        public short TRCODE { get; set; }
        public short PAYNO { get; set; }
        public short PAYMENTTYPE { get; set; }
        public DateTime PROCDATE { get; set; }
        public DateTime DATE_ { get; set; }
        public DateTime DISCDUEDATE { get; set; }
        public short TRCURR { get; set; }
        public double TRRATE { get; set; }
        public double TRNET { get; set; }
        public double TOTAL { get; set; }
        public double PAYTRNET { get; set; }
        public double NETTOTAL { get; set; }
    }

    public class LG_FFF_PP_EINVOICEDET
    {
        public int LOGICALREF { get; set; }
        public int INVOICEREF { get; set; }
        /// <summary>
        /// EinvoicedetRepository.StokFisiReferansiIleBul looks the detail up by this column, and
        /// FaturaReferansiIleBul by INVOICEREF.
        /// </summary>
        public int STFREF { get; set; }
        public INVOICE_PROFILEID PROFILEID { get; set; }
        /// <summary>
        /// A DBNull status becomes WAITING, the 0 value.
        /// </summary>
        public EINVOICESTATUS ESTATUS { get; set; }
        public string DRIVERNAME1 { get; set; }
        public string DRIVERSURNAME1 { get; set; }
        public string DRIVERTCKNO1 { get; set; }
        public string PLATENUM1 { get; set; }
    }

    public class LG_FFF_PP_EARCHIVEDET
    {
        public int LOGICALREF { get; set; }
        public int INVOICEREF { get; set; }
        public int STFREF { get; set; }
        public EARCHIVEDET_INTPAYMENTTYPE INTPAYMENTTYPE { get; set; }
        public EARCHIVEDET_SENDMOD SENDMOD { get; set; }
        public short INSTEADOFDESP { get; set; }
        public EARCHIVESTATUS EARCHIVESTATUS { get; set; }
    }

    /// <summary>Document detail of a stock fiche; LDATA holds the text set by SetDataAsString.</summary>
    public class LG_FFF_PP_PERDOC
    {
        public int LOGICALREF { get; set; }
        public int FICHEREF { get; set; }
        public PERDOC_INFOTYP INFOTYP { get; set; }
        public short DOCTYP { get; set; }
        public short DOCNR { get; set; }
        /// <summary>
        /// ConvertTo passes a byte array through as is and turns DBNull into null, since byte[] is
        /// a reference type.
        /// </summary>
        public byte[] LDATA { get; set; }

        /// <summary>
        /// Encodes as UTF-8. Null clears LDATA, while an empty string gives an empty array rather
        /// than null. Reading it back needs the same encoding.
        /// </summary>
        public void SetDataAsString(string data) => LDATA = data == null ? null : Encoding.UTF8.GetBytes(data);
    }
}
