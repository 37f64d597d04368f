/*
 * Returns a per-bar state from EMA(3) against EMA(13). The value is 1 while the fast average is
 * higher, 2 while it is lower, and 0 when neither comparison is 1. Only TEMP is packaged.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class SIGNALCONT_1001 : FormulaBase
    {
        public SIGNALCONT_1001() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LONG = CROSS(FML(DP, "EMA(3)"), FML(DP, "EMA(13)"));
            LONG.Name = "LONG";
            FormulaData LONGP = FML(DP, "EMA(3)") > FML(DP, "EMA(13)");
            LONGP.Name = "LONGP";
            FormulaData SHORT = CROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(3)"));
            SHORT.Name = "SHORT";
            FormulaData SHORTP = FML(DP, "EMA(3)") < FML(DP, "EMA(13)");
            SHORTP.Name = "SHORTP";
            // LONGP and SHORTP are strict comparisons, so they cannot both be 1. The nested IF
            // therefore never needs to choose between them, and an exact tie falls through to 0.
            FormulaData TEMP = IF(LONGP == 1, 1, IF(SHORTP == 1, 2, 0));
            TEMP.Name = "TEMP";
            return new FormulaPackage(new FormulaData[] { TEMP }, "");
        }
 
        public override string LongName { get { return "PT Trader:PT Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
