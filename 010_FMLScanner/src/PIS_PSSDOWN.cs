/*
 * Flags bars where the close fell at least 1 percent from the prior bar and volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PIS_PSSDOWN : Easychart.Finance.FormulaBase
    {
        public PIS_PSSDOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 200 to 198 gives (-2/200)*100 = -1, which meets <= -1; a
            // 0.5 percent drop does not.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-1))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS}
             , ""
            );
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
