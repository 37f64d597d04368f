/*
 * Flags bars where the close gained at least 4 percent over the prior bar and volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSSW : Easychart.Finance.FormulaBase
    {
        public PSSW()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // Example: a volume EMA of 1,000,000 means the bar needs 1,500,000, so a 6 percent
            // gain on 1,400,000 fails.
            FormulaData PSS = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))>=(4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS}
             , ""
            );
        }

        public override string LongName
        {
            get { return "PSSW"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
