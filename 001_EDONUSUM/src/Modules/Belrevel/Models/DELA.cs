using TYPE_SUPPLIER = System.Int32;

using System;

using System.ComponentModel.DataAnnotations;
namespace E_DONUSUM.Modules.Belrevel.Models
{
    /// <summary>
    /// Delivery point of a customer, linked to it through CUST_NUMBER.
    /// </summary>
    public class DELA
    {
        public int NUMBER         {get;set;}
        public int CUST_NUMBER         {get;set;}
        public int CUST_DELA_NUMBER         {get;set;} //MK CARI SUBE NUMARASI
        [MaxLength(120)]
public string NAME  {get;set;} //MK ISYERI
        [MaxLength(40)]
public string CODE  {get;set;} //MK ISYERI KODU
        [MaxLength(120)]
public string ADDRESS  {get;set;} //MK ADRES
        [MaxLength(40)]
public string SITE  {get;set;} //MK SEHIR
        [MaxLength(40)]
public string AREA  {get;set;} //MK ILCE
        [MaxLength(120)]
public string FOREMAN  {get;set;} //MK SORUMLU
        [MaxLength(120)]
public string TEL  {get;set;} //MK TELEFON
        [MaxLength(40)]
public string FAX  {get;set;} //MK FAKS
        [MaxLength(40)]
public string GSM  {get;set;} //MK GSM
        public int DISTANCE         {get;set;} //MK UZAKLIK
        [MaxLength(160)]
public string NOTE  {get;set;} //MK ACIKLAMA
        public int P_DRIV_NO         {get;set;} //MK DEFAULT SURUCU REF
        /// <summary>
        /// 1 means delivery; -1 means pickup from the depot.
        /// </summary>
        public int DELIV_TYPE_NO         {get;set;} //1 TESLIMAT , -1 DEPODAN ALIS DEGERI
        public int DELIV_CODE_NO         {get;set;} //DEFAULT SAHA REF

    }
    
    
}
