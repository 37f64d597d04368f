/*
 * Colours price bars green where the referenced EMA(33) is above EMA(220), and red where EMA(33)
 * is below EMA(110).
 */
using System;
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class TS : FormulaBase
    {
      public TS()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData LONG=FML(DP,"EMA(33)")>FML(DP,"EMA(220)");
LONG.Name="LONG";				
// The two tests use different long averages, so a bar can meet both or neither. For example, an
// EMA(33) of 105 with an EMA(220) of 100 and an EMA(110) of 110 gets both colours.
FormulaData SHORT=FML(DP,"EMA(33)")<FML(DP,"EMA(110)");
SHORT.Name="SHORT";				
// Bars that fail the test get NaN, so only matching bars are drawn in that colour.
FormulaData A=IF(LONG==1,STOCK,Double.NaN);
A.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");				
FormulaData A1=IF(SHORT==1,STOCK,Double.NaN);
A1.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");				
return new FormulaPackage(new FormulaData[]{A,A1},"");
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
