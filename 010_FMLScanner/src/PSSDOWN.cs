/*
 * Flags bars where the close fell at least 4 percent from the prior bar and volume was at least
 * 1.5 times its 50-period EMA, and reports them under the name PSSDOWN.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSSDOWN : Easychart.Finance.FormulaBase
    {
        public PSSDOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 100 to 95 gives -5, which is <= -4; with a volume EMA of
            // 10,000 the bar also needs 15,000 volume.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSSDOWN"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
