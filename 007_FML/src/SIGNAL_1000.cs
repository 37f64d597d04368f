/*
 * Marks crossings between EMA(3) and EMA(10) with codes. A LONGCROSS of EMA(3) over EMA(10) adds
 * 1, the reverse cross adds 2, and other bars stay 0.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class SIGNAL_1000 : FormulaBase
    {
        public SIGNAL_1000() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNAL = 0;
            FINALSIGNAL.Name = "FINALSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(3)"), FML(DP, "EMA(10)"), 1), 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            // The two codes are summed rather than chosen. A bar where both crosses registered
            // would therefore read 1 + 2 = 3, and readers of this series must treat 3 separately
            // from 1 and 2.
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(10)"), FML(DP, "EMA(3)"), 1), 2, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            return new FormulaPackage(new FormulaData[] { FINALSIGNAL }, "");
        }
 
        public override string LongName { get { return "Fast Trader:Fast Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
