using System.Text.RegularExpressions;

namespace Logo.Modules.EInvoice
{
    /// <summary>E-invoice / e-archive number: 3 letters or digits, a 4-digit year (20xx), 9 digits.</summary>
    public static class EInvoiceNumber
    {
        static readonly Regex Format = new Regex("^[A-Z0-9]{3}20[0-9]{2}[0-9]{9}$");

        public static bool IsValid(string number) => number != null && Format.IsMatch(number);
    }
}
