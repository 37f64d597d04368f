/*
 * Marks the bars whose close is within 5% above the lowest close of the last 200 bars.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class NEAR52WL : FormulaBase
    {
      public NEAR52WL()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData LLVAL=LLV(C,200);
LLVAL.Name="LLVAL";				
// For example, a lowest close of 100 puts the threshold at 105, so a close of 105 or less gives 1
// and 106 gives 0. The current bar is part of the window, so a new low also passes.
FormulaData A=C<=LLVAL+(LLVAL*0.05);
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "Near 52W Low";
            }
        }

        public override string Description
        {
            get
            {return "";
               
				}
			}
    }
}
