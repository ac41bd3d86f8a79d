using TYPE_SUPPLIER = System.Int32;

using System;

using System.ComponentModel.DataAnnotations;
namespace E_DONUSUM.Modules.Belrevel.Models
{
    /// <summary>
    /// Customer record of the second plant system. MaxLength gives the column widths.
    /// </summary>
    public class CUSTOMER
    {
        public int NUMBER         {get;set;}
        [MaxLength(60)]
public string NAME  {get;set;} //MK CARI ADI
        [MaxLength(60)]
public string CODE  {get;set;} //MK CARI KODU
        [MaxLength(60)]
public string ADDRESS  {get;set;} //MK ADRES
        [MaxLength(20)]
public string SITE  {get;set;} //MK IL
        [MaxLength(20)]
public string AREA  {get;set;} //MK ILCE
        [MaxLength(60)]
public string TEL  {get;set;} //MK TEL
        [MaxLength(20)]
public string FAX  {get;set;} //MK FAKS
        [MaxLength(20)]
public string GSM  {get;set;} //MK GSM
        [MaxLength(60)]
public string TAX_ADMIN  {get;set;} //MK VERGI DAIRESI
        [MaxLength(60)]
public string TAX_NO  {get;set;} //MK VERGI NO
        public float CREDIT_LIMIT         {get;set;} 
        /// <summary>
        /// 1 means the order or load check is open; 0 means it is approved.
        /// </summary>
        public int CREDIT_CHECK         {get;set;} //MK SIPARIS / YUKLEME KONTROL ISRETI 1 ACIK 0 ONAYLANDI
        public int LUDA         {get;set;}

    }
    
    
}
