/*
 * Flags with the value 22 each bar where the 12/26/9 MACD crosses above its signal line while both
 * are still negative. Every other bar is 0.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_SELLEXIT : FormulaBase
    {
        public MACDSYS_SELLEXIT() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            // The MACD and MACDSIGNAL arguments are in the reverse order from MACDSYS_BUYEXIT, and
            // the sign test is < 0 instead of > 0.
            FormulaData POSINNEG = IF(LONGCROSS(MACD, MACDSIGNAL, 1) & MACD<0 & MACDSIGNAL<0, 22, 0);
            POSINNEG.Name = "POSINNEG";
            return new FormulaPackage(new FormulaData[] { POSINNEG }, "");
        }
 
        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }
}
