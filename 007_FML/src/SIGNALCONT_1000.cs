/*
 * Returns one state series from EMA(3) and EMA(10) fetched through FML. Each bar is 1 while the
 * fast average is above the slow one, 2 while it is below, and 0 otherwise. Only TEMP is packaged.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class SIGNALCONT_1000 : FormulaBase
    {
        public SIGNALCONT_1000() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LONG = CROSS(FML(DP, "EMA(3)"), FML(DP, "EMA(10)"));
            LONG.Name = "LONG";
            FormulaData LONGP = FML(DP, "EMA(3)") > FML(DP, "EMA(10)");
            LONGP.Name = "LONGP";
            FormulaData SHORT = CROSS(FML(DP, "EMA(10)"), FML(DP, "EMA(3)"));
            SHORT.Name = "SHORT";
            FormulaData SHORTP = FML(DP, "EMA(3)") < FML(DP, "EMA(10)");
            SHORTP.Name = "SHORTP";
            // The nested IF tests LONGP first. EMA(3) above EMA(10) gives 1, below gives 2, and
            // equal averages make both comparisons 0, giving 0.
            FormulaData TEMP = IF(LONGP == 1, 1, IF(SHORTP == 1, 2, 0));
            TEMP.Name = "TEMP";
            return new FormulaPackage(new FormulaData[] { TEMP }, "");
        }
 
        public override string LongName { get { return "Fast Trader:Fast Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
