/*
 * Marks the bars whose close is the lowest close of the last 200 bars.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class WL52 : FormulaBase
    {
      public WL52()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData LLVAL=LLV(C,200);
LLVAL.Name="LLVAL";				
// The window includes the current close, so C can never fall below LLVAL. The test therefore
// passes only on a tie, including a tie with an earlier low.
FormulaData A=C<=LLVAL;
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "";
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
