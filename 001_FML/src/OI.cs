/*
 * Passes the provider's "OI" series through unchanged as the formula's only output, labelled open
 * interest.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class OI : FormulaBase
    {
      public OI()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
// The column name must match the key under which the data provider stores open interest.
FormulaData A=ORGDATA("OI");
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "Open interest";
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
