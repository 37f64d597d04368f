/*
 * Uses the same green/red bar split as the other DISPLAY formulas, here comparing EMA(5) with
 * EMA(13). The package returns only FINALSIGNALLONG and FINALSIGNALSHORT, each holding STOCK or
 * NaN per bar. DP is stored in DataProvider before any series is built.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class DISPLAY_1002 : FormulaBase
    {
        public DISPLAY_1002() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LONG = CROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(13)"));
            LONG.Name = "LONG";
            FormulaData LONGP = FML(DP, "EMA(5)") > FML(DP, "EMA(13)");
            LONGP.Name = "LONGP";
            FormulaData SHORT = CROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(5)"));
            SHORT.Name = "SHORT";
            FormulaData SHORTP = FML(DP, "EMA(5)") < FML(DP, "EMA(13)");
            SHORTP.Name = "SHORTP";
            // A bar is green only where EMA(5) is strictly above EMA(13) and red only where it is
            // strictly below. A bar with equal averages is NaN in both series.
            FormulaData FINALSIGNALLONG = IF(LONGP == 1, STOCK, double.NaN);
            FINALSIGNALLONG.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
            FormulaData FINALSIGNALSHORT = IF(SHORTP == 1, STOCK, double.NaN);
            FINALSIGNALSHORT.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            SETNAME("[Position Trader]");
            SETVALUETEXTMODE("None");
            return new FormulaPackage(new FormulaData[] { FINALSIGNALLONG, FINALSIGNALSHORT }, "");
        }
 
        public override string LongName { get { return "Position Trader:Position Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
