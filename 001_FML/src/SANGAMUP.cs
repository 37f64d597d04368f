/*
 * Outputs 1 on bars where the LONGCROSS tests of EMA(5) against EMA(13) and of EMA(5) against
 * EMA(26) both hold with argument 1, and volume is at least 100000. Each passing test adds one to
 * CNT, and the output needs all three to pass.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class SANGAMUP : FormulaBase
    {
      public SANGAMUP()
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
FormulaData EMAP5=EMA(REF(CLOSE,1),5);
EMAP5.Name="EMAP5";				
FormulaData EMAP13=EMA(REF(CLOSE,1),13);
EMAP13.Name="EMAP13";				
FormulaData EMAP26=EMA(REF(CLOSE,1),26);
EMAP26.Name="EMAP26";				
FormulaData EMA13Plus1=EMA13+(EMA13*0.001);
EMA13Plus1.Name="EMA13Plus1";				
FormulaData EMA26Plus1=EMA26+(EMA26*0.001);
EMA26Plus1.Name="EMA26Plus1";				
FormulaData CNT=0;
CNT.Name="CNT";				
// Both cross tests take the short EMA as the first argument, so they are the mirror of the
// SANGAMDOWN tests.
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(5)"),FML(DP,"EMA(13)"),1),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(5)"),FML(DP,"EMA(26)"),1),1,0 );
CNT.Name="CNT";				
// A volume of exactly 100000 passes, because the comparison is inclusive.
CNT=CNT+IF(VOL>=100000,1,0 );
CNT.Name="CNT";				
// CNT equals 3 only when all three tests pass. For example, both crosses with a volume of 80000
// give a CNT of 2 and an output of 0.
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
            {return "EMA13Plus1:=EMA13+(EMA13*0.001);\nEMA26Plus1:=EMA26+(EMA26*0.001);\n\nCNT := 0;\nCNT :=  CNT + IF(LONGCROSS(\"EMA(5)\",\"EMA(13)\",1),1,0);\nCNT :=  CNT + IF(LONGCROSS(\"EMA(5)\",\"EMA(26)\",1),1,0);\nCNT :=  CNT + IF(EMA5<=EMA13Plus1,1,0);\nCNT :=  CNT + IF(EMA13<=EMA26Plus1,1,0);\nCNT :=  CNT + IF(VOL>=100000,1,0);\nCNT == 5;";
               
				}
			}
    }
}
