using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Modules.Delta.models
{
    /// <summary>
    /// Every field except Ident carries a length cap for annotation-based checks.
    /// </summary>
    public class DELTA_FIRMALAR
    {
        public string Ident { get; set; }
        [MaxLength(30)]
        public string Name { get; set; }
        [MaxLength(201)]
        public string Aders { get; set; }
        [MaxLength(15)]
        public string Tel { get; set; }
        [MaxLength(20)]
        public string Fax { get; set; }
        [MaxLength(11)]
        public string Vergi { get; set; }
        [MaxLength(11)]
        public string VergiNo { get; set; }
    }
}
