/*
 * Returns only the signal line of a MACD. The SHORT-period exponential average of the close minus
 * the LONG-period one gives MACDVAL. MACDVAL is then averaged exponentially over M bars. MACDVAL
 * itself is computed but not output.
 */
namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;

    public class TSMACDSIGNAL : FormulaBase
    {
        public double LONG;
        public double M;
        public double SHORT;

        public TSMACDSIGNAL()
        {
            // The ranges allow LONG from 20 to 200 and SHORT from 5 to 100. SHORT can therefore
            // exceed LONG, which flips the sign of MACDVAL.
            base.AddParam("LONG", "26", "20", "200", "", FormulaParamType.Value);
            base.AddParam("SHORT", "12", "5", "100", "", FormulaParamType.Value);
            base.AddParam("M", "9", "2", "60", "", FormulaParamType.Value);
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            FormulaData MACDVAL = EMA(base.CLOSE, this.SHORT) - EMA(base.CLOSE, this.LONG);
            MACDVAL.Name = "MACDVAL";
            FormulaData TSMACDSIGNAL = EMA(MACDVAL, this.M);
            TSMACDSIGNAL.Name = "TSMACDSIGNAL";
            return new FormulaPackage(new FormulaData[] { TSMACDSIGNAL }, "");
        }

        public override string Description =>
            "";

        public override string LongName =>
            "";
    }
}
