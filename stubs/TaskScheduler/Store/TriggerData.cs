// Part of the Task Scheduler stand-in: one schedule of a stored task (a start time and how it repeats), its text as
// the scheduler describes it, and the next time it fires.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace TaskSchedulerStandIn
{
    internal class TriggerData
    {
        public TriggerKind Kind = TriggerKind.Daily;
        public DateTime Start = DateTime.Now;
        public bool Enabled = true;
        /// <summary>Every how many days (daily) or weeks (weekly).</summary>
        public int Interval = 1;
        /// <summary>Weekly: the days, Sunday = bit 0 … Saturday = bit 6.</summary>
        public int DaysOfWeek = 1 << (int)DayOfWeek.Monday;
        /// <summary>Monthly: the days of the month it fires on.</summary>
        public int[] DaysOfMonth = { 1 };

        public TriggerData Clone()
        {
            TriggerData copy = (TriggerData)MemberwiseClone();
            copy.DaysOfMonth = (int[])DaysOfMonth.Clone();
            return copy;
        }

        public IEnumerable<DayOfWeek> Days()
        {
            for (int d = 0; d < 7; d++)
                if ((DaysOfWeek & (1 << d)) != 0) yield return (DayOfWeek)d;
        }

        /// <summary>The schedule in words, e.g. "At 02:00 every day, starting 15/12/2024".</summary>
        public string Describe()
        {
            CultureInfo ci = CultureInfo.InvariantCulture;
            string at = "At " + Start.ToString("HH:mm", ci) + " ";
            string starting = ", starting " + Start.ToString("dd/MM/yyyy", ci);
            switch (Kind)
            {
                case TriggerKind.Once:
                    return at + "on " + Start.ToString("dd/MM/yyyy", ci);
                case TriggerKind.Daily:
                    return at + (Interval <= 1 ? "every day" : "every " + Interval + " days") + starting;
                case TriggerKind.Weekly:
                    return at + "every " + string.Join(", ", Days().Select(d => ci.DateTimeFormat.GetDayName(d))) +
                           (Interval <= 1 ? " of every week" : " of every " + Interval + " weeks") + starting;
                default:
                    return at + "on day " + string.Join(", ", DaysOfMonth) + " of every month" + starting;
            }
        }

        /// <summary>The first time after the given moment the trigger fires; null when it never will.</summary>
        public DateTime? NextAfter(DateTime after)
        {
            if (!Enabled) return null;
            if (Kind == TriggerKind.Once) return Start > after ? Start : (DateTime?)null;
            DateTime day = Start > after ? Start.Date : after.Date;
            TimeSpan time = Start.TimeOfDay;
            // Two years of days cover every daily, weekly and monthly pattern.
            for (int i = 0; i < 800; i++, day = day.AddDays(1))
            {
                DateTime at = day + time;
                if (at < Start || at <= after) continue;
                int days = (int)(day - Start.Date).TotalDays;
                switch (Kind)
                {
                    case TriggerKind.Daily:
                        if (days % Math.Max(1, Interval) == 0) return at;
                        break;
                    case TriggerKind.Weekly:
                        int weeks = days / 7;
                        if ((DaysOfWeek & (1 << (int)day.DayOfWeek)) != 0 && weeks % Math.Max(1, Interval) == 0) return at;
                        break;
                    case TriggerKind.Monthly:
                        if (DaysOfMonth.Contains(day.Day)) return at;
                        break;
                }
            }
            return null;
        }
    }
}
