/*
 * Compares the referenced 3- and 13-bar EMA formulas. It colours price bars green while EMA(3) is
 * above EMA(13) and red while it is below, and draws icons on the bars where one line crosses the
 * other. The formula is named "[PT Trader]" and its value text is hidden.
 */
using System;
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class PTTrader : FormulaBase
    {
      public PTTrader()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
// LONG is true only on the bar where EMA(3) crosses above EMA(13), while LONGP stays true on every
// bar that EMA(3) remains above.
FormulaData LONG=CROSS(FML(DP,"EMA(3)"),FML(DP,"EMA(13)"));
LONG.Name="LONG";				
FormulaData LONGP=FML(DP,"EMA(3)")>FML(DP,"EMA(13)");
LONGP.Name="LONGP";				
FormulaData SHORT=CROSS(FML(DP,"EMA(13)"),FML(DP,"EMA(3)"));
SHORT.Name="SHORT";				
FormulaData SHORTP=FML(DP,"EMA(3)")<FML(DP,"EMA(13)");
SHORTP.Name="SHORTP";				
// Bars that fail the test get NaN, so only matching bars are drawn. When the two EMAs are equal,
// the bar takes neither colour.
FormulaData A=IF(LONGP==1,STOCK,Double.NaN);
A.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");				
FormulaData A1=IF(SHORTP==1,STOCK,Double.NaN);
A1.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");				
SETNAME("[PT Trader]");
SETVALUETEXTMODE("None");
// Icons sit 0.5% away from the bar. For example, a low of 200 puts the up icon at 199, and a high
// of 200 puts the down icon at 201.
FormulaData LOWONEPER=LOW-(LOW*0.005);
LOWONEPER.Name="LOWONEPER";				
FormulaData HIGHONEPER=HIGH+(HIGH*0.005);
HIGHONEPER.Name="HIGHONEPER";				
FormulaData A2=DRAWICON(LONG==1,LOWONEPER,"01.gif");
FormulaData A3=DRAWICON(SHORT==1,HIGHONEPER,"02.gif");
return new FormulaPackage(new FormulaData[]{A,A1,A2,A3},"");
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
