/*
 * Turns the provider's "OI" series into +1 on bars where it rose from the previous bar and -1
 * otherwise.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class OIOSC : FormulaBase
    {
      public OIOSC()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
// Only a strict rise gives 1, so an unchanged value counts as -1. For example, 500 followed by 500
// gives -1.
FormulaData A=IF(ORGDATA("OI")>REF(ORGDATA("OI"),1),1,-1 );
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "OI Osciallator";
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
