/*
 * Short-based codes for Logo columns, used as property types on the row classes so that ConvertTo
 * can turn a stored short into a named value through Enum.ToObject. A stored code with no declared
 * name still converts: INVOICE_TRCODE 11 becomes a valid value whose ToString is "11". Aliases
 * share one value and so compare equal.
 */
namespace Logo.Models
{
    // The program reaches one value under several names. The name that ToString must give
    // (for lookups by name and for display) is declared where Mono's binary search lands on it;
    // the enum tests check this.
    public enum INVOICE_EINVOICE : short
    {
        /// <summary>
        /// Zero is also what a DBNull EINVOICE column becomes through ConvertTo, so NONE and its
        /// aliases cover unset rows.
        /// </summary>
        NONE = 0, Normal = 0, BlankInvoice = 0, KagitFatura = 0, NotSet = 0,
        EINVOICE = 1, E_Fatura = 1, NewInvoice = 1, EFatura = 1, InvoiceAccepted = 1,
        EARCHIVE = 2, E_Arsiv = 2, EArsiv = 2, UpdateInvoice = 2, InvoiceNotAccepted = 2,
        EArsivInternet = 3, EINVOICE_IMPORT_OUTGOING_PURCHASE = 3,
    }

    /// <summary>
    /// Codes 11, 12 and 15 to 25 have no name here.
    /// </summary>
    public enum INVOICE_TRCODE : short
    {
        SatinalmaFaturasi = 1,
        PerakendeSatisIadeFaturasi = 2,
        ToptanSatisIadeFaturasi = 3,
        AlinanHizmetFaturasi = 4,
        AlinanProformaFatura = 5,
        SatinalmaIadeFaturasi = 6,
        PerakendeSatisFaturasi = 7,
        ToptanSatisFaturasi = 8,
        VerilenHizmetFaturasi = 9,
        VerilenProformaFatura = 10,
        SatinalmaFiyatFarkiFaturasi = 13,
        SatisFiyatFarkiFaturasi = 14,
        MustahsilMakbuzu = 26,
    }

    public enum STFICHE_TRCODE : short
    {
        SatinalmaIrsaliyesi = 1,
        PerakendeSatisIadeIrsaliyesi = 2,
        ToptanSatisIadeIrsaliyesi = 3,
        SatinalmaIadeIrsaliyesi = 6,
        PerakendeSatisIrsaliyesi = 7,
        /// <summary>
        /// Four names for code 8; comparisons treat them as the same value.
        /// </summary>
        Toptan_Satis_Irsaliyesi = 8, E_Despatch_Voucher = 8, ToptanSatisIrsaliyesi = 8, GonderimIrsaliyesi = 8,
        MustahsilIrsaliyesi = 26,
    }

    public enum STFICHE_GRPCODE : short
    {
        SalesDespatch = 2, Satis = 2, Sales = 2,
    }

    /// <summary>
    /// No name is declared for 2.
    /// </summary>
    public enum IOCODE : short
    {
        Giris = 1,
        Outflow = 3, Cikis_Fisi = 3,
        Cikis = 4, DespatchBlocked = 4,
    }

    public enum STLINE_LINETYPE : short
    {
        Material = 0, Malzeme = 0, Normal = 0,
        SERVICE = 4,
    }

    public enum PERDOC_INFOTYP : short
    {
        PerDocDestAdded = 6, EDespatchInformation = 6, eSevkiyatFiisi = 6,
    }

    public enum INVOICE_PROFILEID : short
    {
        TEMELFATURA = 1,
        TICARIFATURA = 2,
        EARSIVFATURA = 5,
    }

    public enum EINVOICESTATUS : short
    {
        WAITING = 0,
        SENT = 1,
        ACCEPTED = 2,
        REJECTED = 3,
    }

    /// <summary>
    /// Value 0 carries both WAITING and ReadyToSend, and it is also what a DBNull status column
    /// becomes.
    /// </summary>
    public enum EARCHIVESTATUS : short
    {
        WAITING = 0, ReadyToSend = 0,
        SENT = 1,
        CANCELLED = 2,
    }

    public enum EARCHIVEDET_INTPAYMENTTYPE : short
    {
        Nakit = 1,
    }

    public enum EARCHIVEDET_SENDMOD : short
    {
        Kagit = 1,
        Elektronik = 2,
    }

    public enum MODULENR : short
    {
        BORC_ALACAK = 5,
    }
}
