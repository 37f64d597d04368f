/*
 * Outputs 1 on bars where the LONGCROSS test of EMA(13) against EMA(5) holds, the LONGCROSS test
 * of EMA(26) against EMA(13) holds, and volume is at least 100000. The two crosses use the
 * referenced EMA formulas with argument 1, and each passing test adds one to CNT.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class SANGAMDOWN : FormulaBase
    {
      public SANGAMDOWN()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData EMA5=EMA(CLOSE,5);
EMA5.Name="EMA5";				
FormulaData EMA13=EMA(CLOSE,13);
EMA13.Name="EMA13";				
FormulaData EMA26=EMA(CLOSE,26);
EMA26.Name="EMA26";				
FormulaData EMA13Minus1=EMA13-(EMA13*0.001);
EMA13Minus1.Name="EMA13Minus1";				
FormulaData EMA26Minus1=EMA26-(EMA26*0.001);
EMA26Minus1.Name="EMA26Minus1";				
FormulaData CNT=0;
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(13)"),FML(DP,"EMA(5)"),1),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(26)"),FML(DP,"EMA(13)"),1),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(VOL>=100000,1,0 );
CNT.Name="CNT";				
// CNT equals 3 only when every test passes. For example, both crosses with a volume of 99999 give
// a CNT of 2 and an output of 0.
FormulaData Sangm1=CNT==3;
return new FormulaPackage(new FormulaData[]{Sangm1},"");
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
