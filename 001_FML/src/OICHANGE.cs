/*
 * Outputs the change in the provider's "OI" series from the previous bar to the current one.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class OICHANGE : FormulaBase
    {
      public OICHANGE()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
// For example, OI of 1200 today and 1000 yesterday gives 200, and a fall gives a negative value.
FormulaData A=ORGDATA("OI")-REF(ORGDATA("OI"),1);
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
