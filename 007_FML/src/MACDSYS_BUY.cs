/*
 * Produces a 0/1 buy flag per bar from a 12/26/9 MACD. A bar is flagged when MACD crosses above
 * its signal line with both values positive, or when MACD crosses above zero. The two tests are
 * added together and then collapsed to 1.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
namespace FML
{
    public class MACDSYS_BUY : FormulaBase
    {
        public MACDSYS_BUY() { }
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData FINALSIGNAL = 0;
            FINALSIGNAL.Name = "FINALSIGNAL";
            // MACD is the 12-period EMA of CLOSE minus the 26-period EMA. MACDSIGNAL is a 9-period
            // EMA of that difference.
            FormulaData MACD = EMA(CLOSE, 12) - EMA(CLOSE, 26);
            MACD.Name = "MACD";
            FormulaData MACDSIGNAL = EMA(MACD, 9);
            MACDSIGNAL.Name = "MACDSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(MACD, MACDSIGNAL, 1)&MACD>0&MACDSIGNAL>0, 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            FINALSIGNAL += IF(LONGCROSS(MACD, 0, 1), 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            // Both tests can fire on the same bar, giving 1 + 1 = 2. This line maps any positive
            // sum back to 1, so the output is only ever 0 or 1.
            FINALSIGNAL = IF(FINALSIGNAL>0, 1, 0);
            FINALSIGNAL.Name = "FINALSIGNAL";
            
            return new FormulaPackage(new FormulaData[] { FINALSIGNAL }, "");
        }
 
        public override string LongName { get { return "Buy Signals as per the macd system"; } }
        public override string Description { get { return "12, 26, 9"; } }
    }
}
