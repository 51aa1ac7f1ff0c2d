/*
 * Works out the current local wall-clock time for a zone chosen by a UTC offset in minutes and
 * whether it observes daylight saving, reading the zone rules from the Windows registry instead of
 * the machine's own zone. Create enumerates every registered zone, decodes each binary rule blob,
 * sorts them and picks one. It then stores that zone's default rule under key -1 plus any per-year
 * rules from its Dynamic DST subkey. GetTimeZoneDate later picks the rule for the current UTC
 * year, or the -1 default if there is none. It locates the daylight and standard transition
 * instants for that year and applies the matching bias.
 */
using System;
using System.Collections.Generic;
using Microsoft.Win32;
using System.Collections;
using System.Globalization;

namespace Net_CustomUI
{
    public class TimeZoneInfo
    {
        /// <summary>
        /// Rules keyed by calendar year, with key -1 always holding the zone's default rule; filled
        /// only by Create, so an instance made with the public constructor has no rules and
        /// GetTimeZoneDate would fail on it.
        /// </summary>
        private Dictionary<int, TimeZoneInformation> _tzis;
        private bool IsDayLight = false;
        /// <summary>
        /// Maps a bias to the preferred zone key name, so that among several daylight-observing
        /// zones sharing that bias the US one is chosen.
        /// </summary>
        private USDSTTimeZones usDST;
        private USNonDSTTimeZones usNonDST;
        public TimeZoneInfo()
        {            
            this.usDST = new USDSTTimeZones();
            this.usNonDST = new USNonDSTTimeZones();
        }

        /// <summary>
        /// Scans the sorted zones for one whose Bias equals the requested offset and whose
        /// daylight-saving presence matches dayLightTime. For a bias found in usDST with daylight
        /// requested, the zone name must also match the map entry. The first zone passing these
        /// checks wins.
        /// </summary>
        public static TimeZoneInfo Create(int bias, bool dayLightTime)
        {
            TimeZoneInfo ti = new TimeZoneInfo();
            ti.IsDayLight = dayLightTime;
            TimeZoneInformation[] zones = ti.EnumZones();
            
            TimeZoneInformation tiZone = new TimeZoneInformation();

            // Sorting orders zones by ascending bias and, for equal bias, by descending display
            // name, so the scan order among same-offset zones is predictable.
            Array.Sort(zones, new TimeZoneComparer());

            if (zones != null && zones.Length > 0)
            {
                for (int cn = 0; cn < zones.Length; cn++)
                {
                    TimeZoneInformation tzi = zones[cn];
                    if (tzi.Bias == bias)
                    {
                        bool hasDST = true;
                        // A daylight start date that is all zeros means the zone has no
                        // daylight-saving transition.
                        if (tzi.DaylightDate.Year == 0 && tzi.DaylightDate.Month == 0 &&
                                tzi.DaylightDate.Day == 0 && tzi.DaylightDate.Day == 0 &&
                                tzi.DaylightDate.Hour == 0 && tzi.DaylightDate.Minute == 0 &&
                                tzi.DaylightDate.Second == 0)
                        {
                            hasDST = false;
                        }

                        // Assigned before the match checks, so if no same-bias zone satisfies
                        // them, the last zone with this bias is used as a fallback.
                        tiZone = zones[cn];

                        if (hasDST == dayLightTime)
                        {
                            if (hasDST)
                            {
                                // Example: bias -300 with daylight requested skips every -300 zone
                                // until the one named Eastern Standard Time, compared
                                // case-insensitively after trimming.
                                if (ti.usDST.ContainsKey(bias))
                                {
                                    if (tzi.Name.Trim().ToLower() == ti.usDST[bias].Trim().ToLower())
                                    {
                                        tiZone = zones[cn];
                                        break;
                                    }
                                    else
                                        continue;
                                }
                                else
                                {
                                    tiZone = zones[cn];
                                    break;
                                }
                            }
                            else
                            {
                                tiZone = zones[cn];
                                break;
                            }
                        }
                    }
                }
            }
            ti._tzis = new Dictionary<int, TimeZoneInformation>();
            // Key -1 is the fallback rule GetTimeZoneDate uses for any year without its own entry.
            ti._tzis.Add(-1, tiZone);

            // Re-opens the chosen zone's key by name to read year-specific rules, which override
            // the default for the years they cover.
            using (RegistryKey tzone = Registry.LocalMachine.OpenSubKey(string.Format(CultureInfo.InvariantCulture, "{0}\\{1}", "SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Time Zones", tiZone.Name), RegistryKeyPermissionCheck.Default))
            {
                using (RegistryKey keys = tzone.OpenSubKey("Dynamic DST"))
                {
                    if (keys != null)
                    {
                        int firstYear = Convert.ToInt32(keys.GetValue("FirstEntry"));
                        int lastYear = Convert.ToInt32(keys.GetValue("LastEntry"));

                        // FirstEntry and LastEntry bound an inclusive range of years, and each
                        // year is stored as a value named by the year number holding a rule blob
                        // in the same layout as Tzi.
                        for (int year = firstYear; year <= lastYear; year++)
                        {
                            TimeZoneInfo.TimeZoneInformation ttzi = new TimeZoneInfo.TimeZoneInformation((byte[])keys.GetValue(year.ToString(), null, RegistryValueOptions.None));
                            ti._tzis.Add(year, ttzi);
                        }
                    }
                }
            }

           
            return ti;
        }

        /// <summary>
        /// Turns a transition rule into a concrete instant in the given year: Month picks the
        /// month, DayOfWeek the weekday, and Day which occurrence of that weekday. A Month of 0
        /// means no transition and yields DateTime.MinValue.
        /// </summary>
        private DateTime GetAdjustedDate(int year, TimeZoneInfo.SystemTime date)
        {
            if (date.Month == 0)
            {
                return DateTime.MinValue;
            }
            DateTime begin = new DateTime(year, date.Month, 1, date.Hour, date.Minute, date.Second, date.Milliseconds);
            DayOfWeek dow = (DayOfWeek)date.DayOfWeek;
            // Moves to the first matching weekday; e.g. if the 1st is a Wednesday (3) and the
            // target is Sunday (0), it advances 7 - 3 + 0 = 4 days.
            begin = begin.AddDays((begin.DayOfWeek <= dow) ? ((double)(dow - begin.DayOfWeek)) : ((double)((7 - (int)begin.DayOfWeek) + (int)dow)));
            // Steps a week forward Day - 1 times but never past the month's end, so an occurrence
            // of 5 settles on the last such weekday even in months with only four.
            for (int i = 1; i < date.Day; i++)
            {
                DateTime tempBegin = begin;
                if (tempBegin.AddDays(7.0).Month == begin.Month)
                {
                    begin = begin.AddDays(7.0);
                }
            }
            return begin;
        }

        /// <summary>
        /// Computes local time now: UTC plus Bias gives standard local time, and the daylight or
        /// standard bias is added on top depending on where that time falls between the year's two
        /// transitions.
        /// </summary>
        public DateTime GetTimeZoneDate()
        {
            DateTime now = DateTime.UtcNow;
            int utcYear = now.Year;

            TimeZoneInfo.TimeZoneInformation tzi;
            // Uses the rule for the current UTC year when the registry supplied one.
            if (!_tzis.TryGetValue(now.Year, out tzi))
                tzi = _tzis[-1];

            now = now.AddMinutes(tzi.Bias);

            // Transitions are computed for the UTC year; comparing them against now, which has
            // already had Bias applied, assumes the transition times are read as local standard
            // time.
            DateTime begin = GetAdjustedDate(utcYear, tzi.DaylightDate);
            DateTime end = GetAdjustedDate(utcYear, tzi.StandardDate);
            bool isdst = false;

            if (begin < end)
            {
                // northern hemisphere
                DateTime overlapEnd = end.AddHours(-1d);
                if (now >= overlapEnd && now <= end)
                {
                    // datetime is in the overlap between "summer" and "winter" time, convert to
                    // local time using standard time
                    isdst = false;
                }
                else
                    isdst = (begin < now && now < end);
            }
            else if (begin > end)
            {
                // southern hemisphere
                if (now < begin)
                {
                    // In the southern case daylight time spans the new year, so before this year's
                    // start the period began at the previous year's daylight date, taken from that
                    // year's rule if present.
                    TimeZoneInfo.TimeZoneInformation tziadjustment;
                    if (!_tzis.TryGetValue(begin.AddYears(-1).Year, out tziadjustment))
                        tziadjustment = _tzis[-1];

                    begin = GetAdjustedDate(begin.AddYears(-1).Year, tziadjustment.DaylightDate);
                }
                else
                {
                    // On or after this year's start, the period ends at next year's standard date,
                    // read from next year's rule or the default.
                    TimeZoneInfo.TimeZoneInformation tziadjustment;
                    if (!_tzis.TryGetValue(begin.AddYears(1).Year, out tziadjustment))
                        tziadjustment = _tzis[-1];

                    end = GetAdjustedDate(end.AddYears(1).Year, tziadjustment.StandardDate);
                }
                DateTime overlapEnd = end.AddHours(-1d);
                if (now >= overlapEnd && now <= end)
                {
                    // datetime is in the overlap between "summer" and "winter" time,
                    // convert to local time using standard time
                    isdst = false;
                }
                else
                    isdst = (begin < now && now < end);
            }

            // If begin equals end, including when both are MinValue for a zone without daylight
            // saving, isdst stays false and only StandardBias is applied.
            now = now.AddMinutes(isdst ? tzi.DaylightBias : tzi.StandardBias);
            return now;
        }

        /// <summary>
        /// Reads every subkey of the registry's time zone list; subkeys lacking a Tzi value are
        /// skipped, and a missing Display value leaves the display name empty.
        /// </summary>
        private TimeZoneInformation[] EnumZones()
        {      
            TimeZoneInformation[] stzi = null;

            ArrayList skeys = new ArrayList();
            using (RegistryKey tzones = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Time Zones"))
            {
                string[] keys = tzones.GetSubKeyNames();
                foreach(string key in keys)
                {
                    using (RegistryKey tzone = tzones.OpenSubKey(key))
                    {
                        string displayName = string.Empty;
                        if (tzone.GetValue("Display") != null)
                            displayName = (string)tzone.GetValue("Display");

                        if (tzone.GetValue("Tzi") != null)
                        {
                            byte[] timezoneinfo = (byte[])tzone.GetValue("Tzi", null, RegistryValueOptions.None);
                            TimeZoneInformation tmztzti = new TimeZoneInformation(timezoneinfo);
                            tmztzti.DisplayName = displayName;
                            tmztzti.Name = key;
                            skeys.Add(tmztzti);
                        }
                    }
                }
            }

            stzi = new TimeZoneInformation[skeys.Count];
            skeys.CopyTo(stzi);

            return stzi;
        }

        /// <summary>
        /// Decoded zone rule with biases in minutes, sign-inverted from the registry form so that
        /// adding Bias to UTC yields local standard time.
        /// </summary>
        internal struct TimeZoneInformation
        {
            public int Bias;
            public int StandardBias;
            public int DaylightBias;
            public string DisplayName;
            public string Name;
            public TimeZoneInfo.SystemTime StandardDate;
            public TimeZoneInfo.SystemTime DaylightDate;

            public TimeZoneInformation(byte[] bytes)
            {
                this.Bias = 0;
                this.StandardBias = 0;
                this.DaylightBias = 0;
                this.StandardDate = new TimeZoneInfo.SystemTime();
                this.DaylightDate = new TimeZoneInfo.SystemTime();
                this.DisplayName = string.Empty;
                this.Name = string.Empty;
                // A null or shorter-than-44-byte blob leaves every bias and date at zero, which
                // Create treats as a zone without daylight saving.
                if (bytes != null && bytes.Length >= 44)
                {
                    // Layout: three little-endian 32-bit biases at offsets 0, 4 and 8, then
                    // standard and daylight dates as eight 16-bit fields each, starting at 12 and
                    // 28.
                    this.Bias = -BitConverter.ToInt32(bytes, 0);
                    this.StandardBias = -BitConverter.ToInt32(bytes, 4);
                    this.DaylightBias = -BitConverter.ToInt32(bytes, 8);
                    this.StandardDate.Year = BitConverter.ToInt16(bytes, 12);
                    this.StandardDate.Month = BitConverter.ToInt16(bytes, 14);
                    this.StandardDate.DayOfWeek = BitConverter.ToInt16(bytes, 16);
                    this.StandardDate.Day = BitConverter.ToInt16(bytes, 18);
                    this.StandardDate.Hour = BitConverter.ToInt16(bytes, 20);
                    this.StandardDate.Minute = BitConverter.ToInt16(bytes, 22);
                    this.StandardDate.Second = BitConverter.ToInt16(bytes, 24);
                    this.StandardDate.Milliseconds = BitConverter.ToInt16(bytes, 26);
                    this.DaylightDate.Year = BitConverter.ToInt16(bytes, 28);
                    this.DaylightDate.Month = BitConverter.ToInt16(bytes, 30);
                    this.DaylightDate.DayOfWeek = BitConverter.ToInt16(bytes, 32);
                    this.DaylightDate.Day = BitConverter.ToInt16(bytes, 34);
                    this.DaylightDate.Hour = BitConverter.ToInt16(bytes, 36);
                    this.DaylightDate.Minute = BitConverter.ToInt16(bytes, 38);
                    this.DaylightDate.Second = BitConverter.ToInt16(bytes, 40);
                    this.DaylightDate.Milliseconds = BitConverter.ToInt16(bytes, 42);
                }
            }
        }

        /// <summary>
        /// Mirrors the eight 16-bit fields of a transition rule; GetAdjustedDate reads Day as an
        /// occurrence count, not a day of the month.
        /// </summary>
        internal struct SystemTime
        {
            public short Year;
            public short Month;
            public short DayOfWeek;
            public short Day;
            public short Hour;
            public short Minute;
            public short Second;
            public short Milliseconds;
        }

        /// <summary>
        /// Keys are biases in minutes, matching the negated Bias held in TimeZoneInformation.
        /// </summary>
        class USDSTTimeZones : Dictionary<int, string>
        {
            public USDSTTimeZones()
            {
                this.Add(-300, "Eastern Standard Time");
                this.Add(-360, "Central Standard Time");
                this.Add(-420, "Mountain Standard Time");
                this.Add(-480, "Pacific Standard Time");
                this.Add(-540, "Alaskan Standard Time");
            }
        }

        class USNonDSTTimeZones : Dictionary<int, string>
        {
            public USNonDSTTimeZones()
            {
                this.Add(-600, "Hawaiian Standard Time");
            }
        }

        class TimeZoneComparer : IComparer
        {
            public int Compare(object x, object y)
            {
                TimeZoneInfo.TimeZoneInformation tix = (TimeZoneInfo.TimeZoneInformation)x, tiy = (TimeZoneInfo.TimeZoneInformation)y;
                int result = tix.Bias - tiy.Bias;

                // Reversed operands make equal-bias zones sort by display name in descending
                // order.
                if (result == 0)
                    return tiy.DisplayName.CompareTo(tix.DisplayName);

                return result;
            }
        }
    }
}
