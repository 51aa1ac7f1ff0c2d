using System;
using System.Collections.Generic;

namespace Ixdalin.CertMakerComponent.CustomControl.Support
{
    /// <summary>The span between two dates in years, months and days, as the date page shows it.</summary>
    public class DateSpan
    {
        public int Years { get; private set; }
        public int Months { get; private set; }
        public int Days { get; private set; }

        /// <summary>
        /// includeLastDay counts the day of <paramref name="to"/> in full, as a profile that ends at
        /// 23:59:59 is valid all that day.
        /// </summary>
        public void DateDifference(DateTime from, DateTime to, bool includeLastDay)
        {
            from = from.Date;
            to = includeLastDay ? to.Date.AddDays(1) : to.Date;
            int months = (to.Year - from.Year) * 12 + to.Month - from.Month;
            if (from.AddMonths(months) > to)
            {
                months--;
            }
            Years = months / 12;
            Months = months % 12;
            Days = (to - from.AddMonths(months)).Days;
        }

        /// <summary>For example "1 year, 2 months, 3 days"; parts that are 0 are left out.</summary>
        public override string ToString()
        {
            var parts = new List<string>();
            Add(parts, Years, "year");
            Add(parts, Months, "month");
            Add(parts, Days, "day");
            return parts.Count == 0 ? "0 days" : string.Join(", ", parts);
        }

        private static void Add(List<string> parts, int count, string unit)
        {
            if (count != 0)
            {
                parts.Add(string.Format("{0} {1}{2}", count, unit, count == 1 ? "" : "s"));
            }
        }
    }
}
