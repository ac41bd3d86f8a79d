/*
 * Holds one integer setting per document type and looks a setting up from an INVOICE_TRCODE or
 * STFICHE_TRCODE value. Each property carries a Category, which groups it under E-Fatura E-Arşiv,
 * Fatura or İrsaliye, and a Display label for editing. The two lookup methods use reflection to
 * pair an enum member with the property of exactly the same name. Property names are therefore the
 * only link to those enum member names, and renaming either side makes the lookup return null.
 */
using Logo.Models;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Models
{
    public class FicheNumbers
    {
        /// <summary>
        /// Category groups the next four properties under one heading, and Display supplies the
        /// label that is shown in place of the property name.
        /// </summary>
        [System.ComponentModel.Category("E-Fatura E-Arşiv")]
        [System.ComponentModel.DataAnnotations.Display(Name = "E-Fatura")]
        public int EFatura { get; set; }

        [System.ComponentModel.Category("E-Fatura E-Arşiv")]
        [System.ComponentModel.DataAnnotations.Display(Name = "E-Arşiv")]
        public int EArsiv { get; set; }

        [System.ComponentModel.Category("E-Fatura E-Arşiv")]
        [System.ComponentModel.DataAnnotations.Display(Name = "E-Arşiv (İnternet)")]
        public int EArsivInternet { get; set; }

        [System.ComponentModel.Category("E-Fatura E-Arşiv")]
        [System.ComponentModel.DataAnnotations.Display(Name = "E-İrsaliye")]
        public int EIrsaliye { get; set; }

        /// <summary>
        /// FaturaTuruIleBul can reach each of these Fatura properties only if INVOICE_TRCODE has a
        /// member with exactly the same name.
        /// </summary>
        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satınalma Faturası")]
        public int SatinalmaFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Alınan Hizmet Faturası")]
        public int AlinanHizmetFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Alınan Proforma Fatura")]
        public int AlinanProformaFatura { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satınalma İade Faturası")]
        public int SatinalmaIadeFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satınalma Fiyat Farkı Faturası")]
        public int SatinalmaFiyatFarkiFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Müstahsil Makbuzu")]
        public int MustahsilMakbuzu { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Perakende Satış İade Faturası")]
        public int PerakendeSatisIadeFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Toptan Satış İade Faturası")]
        public int ToptanSatisIadeFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Perakende Satış Faturası")]
        public int PerakendeSatisFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Toptan Satış Faturası")]
        public int ToptanSatisFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Verilen Hizmet Faturası")]
        public int VerilenHizmetFaturasi { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Verilen Proforma Fatura")]
        public int VerilenProformaFatura { get; set; }

        [System.ComponentModel.Category("Fatura")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satış Fiyat Farkı Faturası")]
        public int SatisFiyatFarkiFaturasi { get; set; }

        /// <summary>
        /// StokFisiTuruIleBul can reach each of these İrsaliye properties only if STFICHE_TRCODE
        /// has a member with exactly the same name.
        /// </summary>
        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satınalma İrsaliyesi")]
        public int SatinalmaIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Satınalma İade İrsaliyesi")]
        public int SatinalmaIadeIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Müstahsil İrsaliyesi")]
        public int MustahsilIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Perakende Satış İade İrsaliyesi")]
        public int PerakendeSatisIadeIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Toptan Satış İade İrsaliyesi")]
        public int ToptanSatisIadeIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Perakende Satış İrsaliyesi")]
        public int PerakendeSatisIrsaliyesi { get; set; }

        [System.ComponentModel.Category("İrsaliye")]
        [System.ComponentModel.DataAnnotations.Display(Name = "Toptan Satış İrsaliyesi")]
        public int ToptanSatisIrsaliyesi { get; set; }

        /// <summary>
        /// Turns trcode into its member name and reads the public property with that exact,
        /// case-sensitive name. For an undefined value, ToString yields digits such as "99", no
        /// property matches and the method returns null. A matched property yields its int, which
        /// is 0 if it was never set.
        /// </summary>
        public int? FaturaTuruIleBul(INVOICE_TRCODE trcode)
        {
            var pinfo = GetType().GetProperty(trcode.ToString());
            if (pinfo == null)
                return null;
            // The unboxing cast works because every property of this class is int; adding a
            // non-int property whose name matches an enum member would make this cast fail.
            return (int)pinfo.GetValue(this);
        }

        /// <summary>
        /// Does the same lookup as FaturaTuruIleBul, but for STFICHE_TRCODE. The enum member name
        /// alone selects the property, so a name shared by both enums returns the same number from
        /// either method.
        /// </summary>
        public int? StokFisiTuruIleBul(STFICHE_TRCODE trcode)
        {
            var pinfo = GetType().GetProperty(trcode.ToString());
            if (pinfo == null)
                return null;
            return (int)pinfo.GetValue(this);
        }
    }
}
