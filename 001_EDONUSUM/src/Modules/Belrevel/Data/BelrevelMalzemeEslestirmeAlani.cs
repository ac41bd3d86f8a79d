/*
 * Four choices valued 0 to 3 in declaration order: Kod, Aciklama, Aciklama2 and Aciklama3, each
 * with a Display label.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Belrevel.Data
{
    public enum BelrevelMalzemeEslestirmeAlani
    {
        [Display(Name = "Kod")]
        Kod,
        [Display(Name = "Açıklama")]
        Aciklama,
        [Display(Name = "Açıklama 2")]
        Aciklama2,
        [Display(Name = "Açıklama 3")]
        Aciklama3
    }
}
