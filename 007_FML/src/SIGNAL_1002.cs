/*
 * Codes crossings between EMA(5) and EMA(13) on each bar. An upward cross of EMA(5) adds 1, the
 * opposite cross adds 2, and all other bars remain 0.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class SIGNAL_1002 : FormulaBase
    {
        public SIGNAL_1002() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNAL = 0;
            FINALSIGNAL.Name = "FINALSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(13)"), 1), 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            // Because this is added and not assigned, a bar where both LONGCROSS tests were true
            // would read 3 rather than 1 or 2.
            FINALSIGNAL += IF(LONGCROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(5)"), 1), 2, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            return new FormulaPackage(new FormulaData[] { FINALSIGNAL }, "");
        }
 
        public override string LongName { get { return "Position Trader:Position Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
