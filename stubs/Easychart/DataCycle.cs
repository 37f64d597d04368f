// Stand-in for Easychart.Finance data cycles: the bar length a data provider merges its bars to.
namespace Easychart.Finance
{
    public enum DataCycleBase { TICK, SECOND, MINUTE, HOUR, DAY, WEEK, MONTH, QUARTER, YEAR }

    public enum MergeCycleType { Normal, IntraDay }

    public class DataCycle
    {
        public DataCycleBase CycleBase;
        public int Repeat = 1;

        public DataCycle(DataCycleBase CycleBase, int Repeat)
        {
            this.CycleBase = CycleBase;
            this.Repeat = Repeat;
        }

        public static DataCycle Day { get { return new DataCycle(DataCycleBase.DAY, 1); } }
        public static DataCycle Week { get { return new DataCycle(DataCycleBase.WEEK, 1); } }
        public static DataCycle Month { get { return new DataCycle(DataCycleBase.MONTH, 1); } }
        public static DataCycle Quarter { get { return new DataCycle(DataCycleBase.QUARTER, 1); } }
        public static DataCycle Year { get { return new DataCycle(DataCycleBase.YEAR, 1); } }
        public static DataCycle Minute { get { return new DataCycle(DataCycleBase.MINUTE, 1); } }

        public override string ToString() { return CycleBase + (Repeat == 1 ? "" : Repeat.ToString()); }
    }
}
