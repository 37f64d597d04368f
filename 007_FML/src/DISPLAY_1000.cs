/*
 * Splits the price bars into two overlapping-free series by comparing the 3- and 10-period EMAs
 * fetched through FML. Bars where EMA(3) is above EMA(10) go to a green series and bars where it
 * is below go to a red series. Run stores DP in DataProvider before building any series.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class DISPLAY_1000 : FormulaBase
    {
        public DISPLAY_1000() { }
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
            // IF keeps STOCK only where LONGP is 1 and puts NaN elsewhere, so a bar appears in one
            // series at most. On a bar where the two averages are equal, both LONGP and SHORTP are
            // 0 and the bar is NaN in both.
            FormulaData FINALSIGNALLONG = IF(LONGP == 1, STOCK, double.NaN);
            FINALSIGNALLONG.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
            FormulaData FINALSIGNALSHORT = IF(SHORTP == 1, STOCK, double.NaN);
            FINALSIGNALSHORT.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            SETNAME("[Fast Trader]");
            SETVALUETEXTMODE("None");
            return new FormulaPackage(new FormulaData[] { FINALSIGNALLONG, FINALSIGNALSHORT }, "");
        }
 
        public override string LongName { get { return "Fast Trader:Fast Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
