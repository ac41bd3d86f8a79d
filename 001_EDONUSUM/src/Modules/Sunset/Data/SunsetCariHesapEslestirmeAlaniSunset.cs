/*
 * Two choices, CariHesapNo (0) and CariHesapUnvani (1), each labeled by its Display name.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Sunset.Data
{
    public enum SunsetCariHesapEslestirmeAlaniSunset
    {
        [Display(Name = "Cari Hesap Numarası")]
        CariHesapNo,
        [Display(Name = "Cari Hesap Ünvanı")]
        CariHesapUnvani
    }
}
