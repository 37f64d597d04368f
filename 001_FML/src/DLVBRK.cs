/*
 * Flags each bar where the close is above its 10-bar moving average and volume exceeds 100000, and
 * returns that one true/false series.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class DLVBRK : FormulaBase
    {
      public DLVBRK()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
// Both tests must hold. For example, a close of 105 over an average of 100 with volume 150000
// gives 1, while volume of exactly 100000 gives 0.
FormulaData A=C>MA(C,10) & VOL>100000 ;
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "Delivery volume breakout";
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
