// Stand-in for Easychart.Finance.DataProvider: the price series a formula reads, merged to the data cycle asked for.
using System;
using System.Collections.Generic;

namespace Easychart.Finance.DataProvider
{
    public interface IDataProvider
    {
        double[] this[string Name] { get; }
        int Count { get; }
        DataCycle DataCycle { get; set; }
    }

    /// <summary>Hands out the data provider of a symbol; the program's data managers derive from it.</summary>
    public abstract class DataManagerBase
    {
        public abstract IDataProvider GetData(string Code, int Count);

        public IDataProvider this[string Code]
        {
            get
            {
                IDataProvider dp = GetData(Code, int.MaxValue);
                CommonDataProvider cdp = dp as CommonDataProvider;
                if (cdp != null) cdp.StockCode = Code;
                return dp;
            }
        }
    }

    /// <summary>
    /// Bars loaded as arrays (oldest first, DATE as OLE Automation dates) and handed out merged to DataCycle:
    /// consecutive bars of one minute, hour, day, week, month, quarter or year group make one bar (first open,
    /// highest high, lowest low, last close, summed volume, last date; other series keep their last value).
    /// </summary>
    public class CommonDataProvider : IDataProvider
    {
        static readonly string[] Columns = { "OPEN", "HIGH", "LOW", "CLOSE", "VOLUME", "DATE" };
        private readonly Dictionary<string, double[]> raw = new Dictionary<string, double[]>(StringComparer.OrdinalIgnoreCase);
        private Dictionary<string, double[]> merged;
        private string mergedKey;

        public DataManagerBase DataManager;
        public string StockCode = "";
        public MergeCycleType DateMergeType = MergeCycleType.Normal;
        public int WeekAdjust;
        public DataCycle DataCycle { get; set; }

        public CommonDataProvider(DataManagerBase DataManager)
        {
            this.DataManager = DataManager;
            DataCycle = DataCycle.Day;
        }

        /// <summary>Loads open, high, low, close, volume and date, in that order.</summary>
        public void LoadBinary(double[][] Datas)
        {
            for (int i = 0; i < Columns.Length && i < Datas.Length; i++) raw[Columns[i]] = Datas[i];
            merged = null;
        }

        public void LoadBinary(string Name, double[] Data)
        {
            raw[Name] = Data;
            merged = null;
        }

        public void ClearData()
        {
            raw.Clear();
            merged = null;
        }

        public double[] this[string Name]
        {
            get
            {
                double[] d;
                return Merged().TryGetValue(Name, out d) ? d : null;
            }
        }

        public int Count
        {
            get
            {
                double[] d;
                return Merged().TryGetValue("CLOSE", out d) ? d.Length : 0;
            }
        }

        private Dictionary<string, double[]> Merged()
        {
            string key = DataCycle.CycleBase + "/" + DataCycle.Repeat + "/" + WeekAdjust;
            if (merged != null && key == mergedKey) return merged;
            double[] dates;
            raw.TryGetValue("DATE", out dates);
            int n = dates == null ? 0 : dates.Length;
            // The first raw bar of each merged bar.
            List<int> starts = new List<int>();
            long last = long.MinValue;
            for (int i = 0; i < n; i++)
            {
                long k = CycleKey(dates[i], i);
                if (i == 0 || k != last) starts.Add(i);
                last = k;
            }
            merged = new Dictionary<string, double[]>(StringComparer.OrdinalIgnoreCase);
            foreach (KeyValuePair<string, double[]> p in raw)
            {
                double[] r = new double[starts.Count];
                string name = p.Key.ToUpperInvariant();
                for (int j = 0; j < starts.Count; j++)
                {
                    int from = starts[j], to = j + 1 < starts.Count ? starts[j + 1] : n;
                    double v = name == "OPEN" ? p.Value[from] : name == "VOLUME" ? 0 : p.Value[to - 1];
                    for (int i = from; i < to; i++)
                    {
                        if (name == "HIGH") v = Math.Max(v, p.Value[i]);
                        else if (name == "LOW") v = Math.Min(v, p.Value[i]);
                        else if (name == "VOLUME") v += p.Value[i];
                    }
                    r[j] = v;
                }
                merged[p.Key] = r;
            }
            mergedKey = key;
            return merged;
        }

        /// <summary>Bars with the same key fall into one merged bar.</summary>
        private long CycleKey(double Date, int Index)
        {
            int repeat = Math.Max(DataCycle.Repeat, 1);
            DateTime d = DateTime.FromOADate(Date);
            // Minute and hour periods end on their last minute: the ticks of 09:20, 09:25 and 09:30 make the 15-minute bar of 09:30.
            long minutes = (long)Math.Round(Date * 1440) - 1;
            switch (DataCycle.CycleBase)
            {
                case DataCycleBase.TICK: return Index / repeat;
                case DataCycleBase.SECOND: return (long)Math.Round(Date * 86400) / repeat;
                case DataCycleBase.MINUTE: return minutes / repeat;
                case DataCycleBase.HOUR: return minutes / (60 * repeat);
                case DataCycleBase.DAY: return (long)Math.Floor(Date) / repeat;
                // OLE date 2 is Monday 1 January 1900: weeks run Monday to Sunday, moved by WeekAdjust days.
                case DataCycleBase.WEEK: return (long)Math.Floor((Math.Floor(Date) - 2 - WeekAdjust) / 7) / repeat;
                case DataCycleBase.MONTH: return (d.Year * 12 + d.Month - 1) / repeat;
                case DataCycleBase.QUARTER: return (d.Year * 4 + (d.Month - 1) / 3) / repeat;
                default: return d.Year / repeat;
            }
        }
    }
}
