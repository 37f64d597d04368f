/*
 * Codes crossings between EMA(3) and EMA(13) on each bar. An upward cross of EMA(3) adds 1, a
 * downward cross adds 2, and the output starts from 0.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class SIGNAL_1001 : FormulaBase
    {
        public SIGNAL_1001() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNAL = 0;
            FINALSIGNAL.Name = "FINALSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(3)"), FML(DP, "EMA(13)"), 1), 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            // The two values accumulate into one series. Possible results are 0, 1, 2, or 3 if
            // both crosses registered on one bar.
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(3)"), 1), 2, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            return new FormulaPackage(new FormulaData[] { FINALSIGNAL }, "");
        }
 
        public override string LongName { get { return "PT Trader:PT Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
