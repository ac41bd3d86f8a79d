/*
 * Holds one year and one month, with a start day and an end day, all as integers.
 */
namespace E_DONUSUM.Modules.Delta.models
{
    public class DeltaDispatchListDateOptions
    {
        public int Year { get; set; }

        public int Month { get; set; }

        public int StartDay { get; set; }

        public int EndDay { get; set; }
    }
}
