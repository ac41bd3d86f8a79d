/*
 * Two choices, ReceteNo (0) and ReceteAdi (1), each labeled by its Display name.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public enum SunsetMalzemeEslestirmeAlaniSunset
    {
        [Display(Name = "Reçete Numarası")]
        ReceteNo,
        [Display(Name = "Reçete Adı")]
        ReceteAdi
    }
}
