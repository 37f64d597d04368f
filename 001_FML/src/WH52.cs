/*
 * Marks the bars whose close is the highest close of the last 200 bars.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class WH52 : FormulaBase
    {
      public WH52()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData HHVAL=HHV(C,200);
HHVAL.Name="HHVAL";				
// The window includes the current close, so C can never exceed HHVAL. The test therefore passes
// only on a tie, including a tie with an earlier high.
FormulaData A=C>=HHVAL;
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
