/*
 * Two choices, MalzemeNo (0) and MalzemeAdi (1), each labeled by its Display name.
 */
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.Data
{
    public enum DeltaMalzemeEslestirmeAlaniDelta
    {
        [Display(Name = "Malzeme Numarası")]
        MalzemeNo,
        [Display(Name = "Malzeme Adı")]
        MalzemeAdi
    }
}
