/*
 * Flags bars where the close fell at least 4 percent from the prior bar and volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSSWDOWN : Easychart.Finance.FormulaBase
    {
        public PSSWDOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 20 to 19 gives (-1/20)*100 = -5, which meets <= -4; &
            // still needs volume at 1.5 times the EMA.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSSWDOWN"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
