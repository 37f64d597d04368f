/*
 * Flags with the value 11 each bar where the 12/26/9 MACD signal line crosses above MACD while
 * both are still positive. Every other bar is 0.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_BUYEXIT : FormulaBase
    {
        public MACDSYS_BUYEXIT() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            // All three conditions must hold on the same bar. A downward MACD cross while either
            // value is at or below zero yields 0.
            FormulaData NEGINPOS = IF(LONGCROSS(MACDSIGNAL, MACD, 1) & MACD>0 & MACDSIGNAL>0, 11, 0);
            NEGINPOS.Name = "NEGINPOS";
            return new FormulaPackage(new FormulaData[] { NEGINPOS }, "");
        }
 
        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }
}
