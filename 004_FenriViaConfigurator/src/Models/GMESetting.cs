namespace FenriVia.Configurator.Models
{
    using System;
    using SolraDex.AlyCE.EventServices.Base;

    /// <summary>How a JalvotroMonitor notification is timed.</summary>
    public enum TimingType : short
    {
        Interval,
        OneTime
    }

    /// <summary>
    /// Settings of the JalvotroMonitor events service: two notifications, each either repeated at
    /// an interval or run once a day at a given time, and the environments the service works on.
    /// </summary>
    public class GMESetting : BaseServiceSetting
    {
        public int EveryDayHour1 { get; set; }
        public int EveryDayHour2 { get; set; }
        public int EveryDayMinute1 { get; set; }
        public int EveryDayMinute2 { get; set; }
        public double IntervalMinute1 { get; set; }
        public double IntervalMinute2 { get; set; }
        public int IntervalSecond1 { get; set; }
        public DateTime LastExecutionDate1 { get; set; }
        public DateTime LastExecutionDate2 { get; set; }
        public short NotifyType1 { get; set; }
        public short NotifyType2 { get; set; }

        public override string GetIniFileName()
        {
            return "JalvotroMonitor.ini";
        }
    }
}
