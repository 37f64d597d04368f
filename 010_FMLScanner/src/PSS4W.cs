/*
 * Flags bars where the close rose at least 4 percent over the prior bar while volume reached 1.5
 * times its 50-period EMA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    public class PSS4W : Easychart.Finance.FormulaBase
    {
        public PSS4W()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            // REF(CLOSE, 1) is both the offset and the divisor, so the change is measured against
            // the prior close; for example, 10 to 10.4 gives 4.
            FormulaData PSS4 = (((((CLOSE - REF(CLOSE, 1)) / REF(CLOSE, 1)) * 100))>=(4))&(VOL>=(EMA(VOL,50)*1.5));
            return new FormulaPackage
            (new FormulaData[]
             {PSS4}
            , ""
            );
        }

        public override string LongName
        {
            get { return "PSS4W"; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
