using TYPE_SUPPLIER = System.Int32;

using System;

using System.ComponentModel.DataAnnotations;
namespace E_DONUSUM.Modules.Belrevel.Models
{
    /// <summary>
    /// Note that CODE holds the surname.
    /// </summary>
    public class DRIVER
    {
        public int NUMBER         {get;set;} //MK NO
public string NAME  {get;set;} //MK ADI
public string CODE  {get;set;} //MK SOYADI
public string ADDRESS  {get;set;} //MK ADRES
public string TEL  {get;set;} //MK EV TEL
public string GSM  {get;set;} //MK CEP TEL
        public int TRUCK_NUMBER         {get;set;} //MK ARAC PLAKA REF
    }
    
    
}
