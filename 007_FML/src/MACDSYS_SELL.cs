/*
 * Produces a sell flag per bar from a 12/26/9 MACD, with the value 2 where a sell fires and 0
 * elsewhere. A sell fires when the signal line crosses above MACD with both negative, or when MACD
 * crosses below zero.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_SELL : FormulaBase
    {
        public MACDSYS_SELL() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNAL = 0;
            FINALSIGNAL.Name = "FINALSIGNAL";
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(MACDSIGNAL, MACD, 1)&MACD<0&MACDSIGNAL<0, 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(0, MACD, 1), 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            // If both tests fire on the same bar, the sum is 2. Any positive sum maps to 2, so the
            // output is only 0 or 2.
            FINALSIGNAL = IF(FINALSIGNAL>0, 2, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            
            return new FormulaPackage(new FormulaData[] { FINALSIGNAL}, "");
        }
        public override string LongName { get { return "Sell Signals as per the macd system"; } }
        public override string Description { get { return "12, 26, 9"; } }
    }
}
