/*
 * Two choices, Kod (0) and EIsKodu (1), each labeled by its Display name.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public enum BelrevelCariHesapEslestirmeAlani
    {
        [Display(Name = "Kod")]
        Kod,
        [Display(Name = "E-İş Kodu")]
        EIsKodu
    }
}
