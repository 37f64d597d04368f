// Stand-in for Easychart.Finance's exchange trading hours: what the chart keeps of an intraday exchange.
namespace Easychart.Finance
{
    /// <summary>One trading session of an exchange.</summary>
    public class TimePeriod
    {
    }

    /// <summary>An exchange's trading sessions and its time zone (hours from UTC).</summary>
    public class ExchangeIntraday
    {
        public TimePeriod[] TimePeriods = new TimePeriod[0];
        public double TimeZone;
    }
}
