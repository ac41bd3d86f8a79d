/*
 * Splits a dispatch-list date range into per-month pieces, each a year, month and inclusive day
 * span, and carries two flags for hiding processed records. GetDates walks StartDate forward month
 * by month and overwrites it, so a second call on the same object returns an empty list; Clone
 * gives a shallow copy to call it on when StartDate must be kept.
 */
using System;
using System.Collections.Generic;

namespace E_DONUSUM.Modules.Belrevel.Models
{
    /// <summary>
    /// One calendar month of the range, StartDay through EndDay inclusive.
    /// </summary>
    public class BelrevelDispatchListDateOptions
    {
        public int Year { get; set; }
        public int Month { get; set; }
        public int StartDay { get; set; }
        public int EndDay { get; set; }
    }

    public class BelrevelDispatchListOptions : ICloneable
    {
        public DateTime StartDate { get; set; }

        public DateTime EndDate { get; set; }

        public bool IslenenleriGosterme { get; set; }

        public bool IslenenCariGosterme { get; set; }

        /// <summary>
        /// Same day gives one entry, a later start gives none. Example: start on day 15 of a 31-day
        /// month, end on day 10 two months later gives (15–31), (1–last day of the middle month),
        /// (1–10).
        /// </summary>
        public List<BelrevelDispatchListDateOptions> GetDates()
        {
            var dates = new List<BelrevelDispatchListDateOptions>();

            if (StartDate.Date == EndDate.Date)
            {
                dates.Add(new BelrevelDispatchListDateOptions()
                {
                    Year = StartDate.Year,
                    Month = StartDate.Month,
                    StartDay = StartDate.Day,
                    EndDay = EndDate.Day
                });
            }
            else if (StartDate.Date < EndDate.Date)
            {
                // The loop stops once StartDate passes EndDate, so an EndDate on the 1st still
                // adds that month's first day.
                while (StartDate <= EndDate)
                {
                    DateTime DateWithoutDays = new DateTime(StartDate.Year, StartDate.Month, 1);
                    DateTime nextMonth = DateWithoutDays.AddMonths(1);

                    var date = new BelrevelDispatchListDateOptions()
                    {
                        Year = StartDate.Year,
                        Month = StartDate.Month,
                        StartDay = StartDate.Day,
                        EndDay = StartDate.Year == EndDate.Year && StartDate.Month == EndDate.Month ? EndDate.Day : nextMonth.AddDays(-1).Day
                    };

                    // From here StartDate is midnight on a 1st, so every later entry starts at day
                    // 1.
                    StartDate = nextMonth;
                    dates.Add(date);
                }
            }

            return dates;
        }

        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }
}
