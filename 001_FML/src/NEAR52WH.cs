/*
 * Marks the bars whose close is within 5% below the highest close of the last 200 bars.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class NEAR52WH : FormulaBase
    {
      public NEAR52WH()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData HHVAL=HHV(C,200);
HHVAL.Name="HHVAL";				
// For example, a highest close of 200 puts the threshold at 190, so a close of 190 or more gives 1
// and 189 gives 0. The current bar is part of the window, so a new high also passes.
FormulaData A=C>=HHVAL-(HHVAL*0.05);
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "Near 52W High";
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
