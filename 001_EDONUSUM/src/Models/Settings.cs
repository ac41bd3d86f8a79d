/*
 * Root settings object whose only member is the FicheNumbers table, which stays null until
 * assigned.
 */
namespace E_DONUSUM.Models
{
    public class Settings
    {
        public FicheNumbers FicheNumbers { get; set; }
    }
}
