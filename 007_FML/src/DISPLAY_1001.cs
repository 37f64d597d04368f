/*
 * Colors bars green or red by whether EMA(3) is above or below EMA(13). It also writes "Buy" and
 * "Sell" labels on the bars where LONG or SHORT is 1. The labels sit half a percent below the low
 * or above the high so they clear the bar. All four series are returned in one package.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class DISPLAY_1001 : FormulaBase
    {
        public DISPLAY_1001() { }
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
            FormulaData FINALSIGNALLONG = IF(LONGP == 1, STOCK, double.NaN);
            FINALSIGNALLONG.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
            FormulaData FINALSIGNALSHORT = IF(SHORTP == 1, STOCK, double.NaN);
            FINALSIGNALSHORT.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            SETNAME("[PT Trader]");
            SETVALUETEXTMODE("None");
            // Places the label just below the low. For example, a LOW of 100 gives 100 - 0.5 =
            // 99.5. HIGHONEPER mirrors this above the high, so a HIGH of 100 gives 100.5.
            FormulaData LOWONEPER = LOW - LOW * 0.005;
            LOWONEPER.Name = "LOWONEPER";
            FormulaData HIGHONEPER = HIGH + HIGH * 0.005;
            HIGHONEPER.Name = "HIGHONEPER";
            // A label is drawn only on bars where LONG is 1, not on every bar where LONGP holds.
            // The same applies to SELL and SHORT.
            FormulaData BUY = DRAWTEXT(LONG==1, LOWONEPER, "Buy");
            BUY.SetAttrs("ColorDarkGreen");
            FormulaData SELL = DRAWTEXT(SHORT==1, HIGHONEPER, "Sell");
            SELL.SetAttrs("ColorDarkRed");
            return new FormulaPackage(new FormulaData[] { FINALSIGNALLONG, FINALSIGNALSHORT, BUY, SELL }, "");
        }
 
        public override string LongName { get { return "PT Trader:PT Trader system for automatic buy/sell signals on liquid stocks or index"; } }
        public override string Description { get { return ""; } }
    }
}
