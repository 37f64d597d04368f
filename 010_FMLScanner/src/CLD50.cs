/*
 * Scans price data for the 50-period EMA crossing the close, and returns one series of 1 and 0
 * flags per bar in a formula package.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class CLD50 : Easychart.Finance.FormulaBase
    {
        public CLD50()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // This is the same test as CLA50 with the two series swapped, so the crossing is read
            // in the opposite direction.
            FormulaData CLD50 = IF(LONGCROSS(FML(DP,"EMA(50)"),FML(DP,"CLOSE"), 1), 1, 0);
            return new FormulaPackage
            (new FormulaData[]
             {CLD50}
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
