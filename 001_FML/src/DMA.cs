/*
 * Produces DDD, the difference between MA(CLOSE, SHORT) and MA(CLOSE, LONG), and AMA, which
 * applies MA with period M to DDD. Both are returned in that order.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
   public class DMA : FormulaBase
    {
        public double SHORT;
        public double LONG;
        public double M;
        public DMA()
        {
            AddParam("SHORT", "10", "2", "300", "");
            AddParam("LONG", "50", "2", "300", "");
            AddParam("M","10","1","300","");
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // With MA values of 105 over SHORT bars and 100 over LONG bars, DDD is 5. It is
            // positive whenever the first term exceeds the second.
            FormulaData DDD=MA(this.CLOSE,SHORT)-MA(this.CLOSE,LONG);
            DDD.Name="DDD";
            // AMA takes DDD as its input, so DDD has to be computed before this line.
            FormulaData AMA=MA(DDD,M);
            AMA.Name="AMA";
            return new FormulaPackage(new FormulaData[] { DDD, AMA });
        }

        public override string LongName
        {
            get { return "Daily Moving Average"; }
        }

        public override string Description
        {
            get { return "A moving average calculated based upon daily activity. A number preceding the abbreviation indicates the daily time period used to calculate the average."; }
        }
    }
}
