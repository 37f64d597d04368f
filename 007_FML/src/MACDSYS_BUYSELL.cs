/*
 * Computes separate buy and sell flags from a 12/26/9 MACD and merges them into one series. The
 * series is 1 for buy, 2 for sell, and 0 when neither flag fires or both fire. The buy side uses
 * the same rules as MACDSYS_BUY, and the sell side mirrors it with negative values and a cross
 * below zero.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_BUYSELL : FormulaBase
    {
        public MACDSYS_BUYSELL() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNALBUY = 0;
            FINALSIGNALBUY.Name = "FINALSIGNALBUY";
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            FINALSIGNALBUY += IF(LONGCROSS(MACD, MACDSIGNAL, 1) & MACD > 0 & MACDSIGNAL > 0, 1, 0);
            FINALSIGNALBUY.Name = "FINALSIGNALBUY";
            FINALSIGNALBUY += IF(LONGCROSS(MACD, 0, 1), 1, 0);
            FINALSIGNALBUY.Name = "FINALSIGNALBUY";
            // Collapses the summed buy tests to 1, so FINALSIGNALBUY is only 0 or 1.
            FINALSIGNALBUY = IF(FINALSIGNALBUY > 0, 1, 0);
            FINALSIGNALBUY.Name = "FINALSIGNALBUY";

            FormulaData FINALSIGNALSELL = 0;
            FINALSIGNALSELL.Name = "FINALSIGNALSELL";
            MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            FINALSIGNALSELL += IF(LONGCROSS(MACDSIGNAL, MACD, 1) & MACD < 0 & MACDSIGNAL < 0, 1, 0);
            FINALSIGNALSELL.Name = "FINALSIGNALSELL";
            FINALSIGNALSELL += IF(LONGCROSS(0, MACD, 1), 1, 0);
            FINALSIGNALSELL.Name = "FINALSIGNALSELL";
            // The sell flag is scaled to 2 rather than 1, so the merge below can test it
            // separately from the buy value.
            FINALSIGNALSELL = IF(FINALSIGNALSELL > 0, 2, 0);
            FINALSIGNALSELL.Name = "FINALSIGNALSELL";
            // The first pass sets 1 only for buy-without-sell. The second pass sets 2 only for
            // sell-without-buy. Trace: with buy = 1 and sell = 2, the first IF gives 0 and the
            // second needs buy = 0, so the bar stays 0.
            FormulaData SIGNAL = IF(FINALSIGNALBUY == 1 & FINALSIGNALSELL == 0, 1, 0);
            SIGNAL.Name = "SIGNAL";
            SIGNAL = IF(SIGNAL==0&FINALSIGNALBUY==0&FINALSIGNALSELL==2, 2, SIGNAL);
            SIGNAL.Name = "SIGNAL";
            return new FormulaPackage(new FormulaData[] { SIGNAL }, "");
        }
 
        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }
}
