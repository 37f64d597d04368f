/*
 * Flags bars where the close fell at least 4 percent from the prior bar while volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSSMDOWN : Easychart.Finance.FormulaBase
    {
        public PSSMDOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 40 to 38 gives (-2/40)*100 = -5, which passes <= -4; a
            // drop from 40 to 39, at -2.5, fails.
            FormulaData PSSM = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSSM}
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
