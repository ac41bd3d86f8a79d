using System;
using System.Collections.Generic;

namespace Logo.Models.Filter
{
    /// <summary>Invoice list filter; a null or empty member does not filter.</summary>
    public class InvoiceFilterModel
    {
        public DateTime? StartDate { get; set; }
        public DateTime? EndDate { get; set; }
        public List<INVOICE_TRCODE> TrCodes { get; set; } = new List<INVOICE_TRCODE>();
    }

    /// <summary>Item filter on the descriptions NAME, NAME3 and NAME4; null members do not filter.</summary>
    public class ItemFilterModel
    {
        public string Name { get; set; }
        public string Name3 { get; set; }
        public string Name4 { get; set; }
    }
}
