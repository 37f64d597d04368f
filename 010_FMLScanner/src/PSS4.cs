/*
 * Flags bars where the close gained 4 percent or more over the prior bar while volume was at least
 * 1.5 times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSS4 : Easychart.Finance.FormulaBase
    {
        public PSS4()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a volume EMA of 2,000 sets a floor of 3,000, so a 4 percent gain on 2,900
            // volume fails.
            FormulaData PSS4 = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))>=(4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS4}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSS4"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
