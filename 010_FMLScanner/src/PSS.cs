/*
 * Flags bars where the close rose at least 4 percent from the prior bar and volume reached 1.5
 * times its 50-period EMA, and reports them under the name PSS.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSS : Easychart.Finance.FormulaBase
    {
        public PSS()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 25 to 26 gives (1/25)*100 = 4, which passes; the volume
            // test must also hold on that same bar.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))>=(4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSS"; }
        }

        public override string Description
        {
            get { return "Precision Stock Scanner"; }
        }
    }
}
