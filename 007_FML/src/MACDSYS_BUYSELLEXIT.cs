/*
 * Merges two MACD exit conditions into one series. The value is 11 when the signal line crosses
 * above MACD with both positive, and 22 when MACD crosses above the signal line with both
 * negative.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_BUYSELLEXIT : FormulaBase
    {
        public MACDSYS_BUYSELLEXIT() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            FormulaData NEGINPOS = IF(LONGCROSS(MACDSIGNAL, MACD, 1) & MACD>0 & MACDSIGNAL>0, 11, 0);
            NEGINPOS.Name = "NEGINPOS";
            FormulaData POSINNEG = IF(LONGCROSS(MACD, MACDSIGNAL, 1) & MACD < 0 & MACDSIGNAL < 0, 22, 0);
            POSINNEG.Name = "POSINNEG";
            // Each code is kept only when the other is 0. If NEGINPOS is 11 and POSINNEG is 22 on
            // one bar, neither IF matches and SIGNAL is 0.
            FormulaData SIGNAL = IF(NEGINPOS == 11 & POSINNEG == 0, 11, 0);
            SIGNAL.Name = "SIGNAL";
            SIGNAL = IF(NEGINPOS == 0 & POSINNEG == 22, 22, SIGNAL);
            SIGNAL.Name = "SIGNAL";
            return new FormulaPackage(new FormulaData[] { SIGNAL }, "");
        }
 
        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }
}
