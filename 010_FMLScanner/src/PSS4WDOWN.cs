/*
 * Flags bars where the close dropped 4 percent or more from the prior bar while volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSS4WDOWN : Easychart.Finance.FormulaBase
    {
        public PSS4WDOWN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a close going from 80 to 76.8 gives (-3.2/80)*100 = -4, which passes; &
            // then also requires the volume test on that bar.
            FormulaData PSS4 = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))<=(-4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS4}
            , ""
            );
        }

        public override string LongName
        {
            get { return "PSS4WDOWN"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
