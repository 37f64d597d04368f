/*
 * Flags bars where the close gained at least 1 percent on the prior bar while volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PIS_PSSW : Easychart.Finance.FormulaBase
    {
        public PIS_PSSW()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: with a volume EMA of 400,000, a bar needs volume of at least 600,000
            // (400,000*1.5) alongside the 1 percent gain.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))>=(1))&(VOL>=(EMA(VOL,50)*1.5));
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
