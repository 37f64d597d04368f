/*
 * Flags bars where the close fell at least 4 percent from the prior bar and volume was at least
 * 1.5 times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSS4DOWN : Easychart.Finance.FormulaBase
    {
        public PSS4DOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 50 to 48 gives (-2/50)*100 = -4, which meets <= -4; a 3
            // percent fall does not.
            FormulaData PSS4 = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS4}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSS4DOWN"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
