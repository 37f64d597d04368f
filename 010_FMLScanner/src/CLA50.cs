/*
 * Scans price data for the close series crossing the 50-period EMA, and returns one series of 1
 * and 0 flags per bar in a formula package.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class CLA50 : Easychart.Finance.FormulaBase
    {
        public CLA50()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Argument order sets the direction: CLOSE comes first and EMA(50) second, which is
            // the reverse of CLD50.
            FormulaData CLA50 = IF(LONGCROSS(FML(DP,"CLOSE"), FML(DP,"EMA(50)"), 1), 1, 0);
            return new FormulaPackage
            (new FormulaData[]
             {CLA50}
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
