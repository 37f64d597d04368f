/*
 * Flags bars that close above the previous bar's high on volume more than twice its 26-bar average
 * and more than twice each of the two prior bars' volumes.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class VOLBRK : FormulaBase
    {
      public VOLBRK()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData CNT=0;
CNT.Name="CNT";				
// Compares the close with the previous bar's high, not its close.
CNT=CNT+IF(C>REF(H,1),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(VOL>MA(VOL,26)*2 ,1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(VOL>REF(VOL,1)*2,1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(VOL>REF(VOL,2)*2,1,0 );
CNT.Name="CNT";				
// All four tests must pass. For example, a volume of 500 after prior volumes of 240 and 260 fails
// the second-prior test, because 500 is not above 520.
FormulaData A=CNT==4;
return new FormulaPackage(new FormulaData[]{A},"");
}
    
        public override string LongName
        {
            get
            {
                return "Above Average Volume";
            }
        }

        public override string Description
        {
            get
            {return "- Vol break\nIF(ISUP & VOL > MA(VOL,50),1,0);\n- OI incr\nIF(ISUP & $OI > MA($OI,3),1,0);\n- Vol\nIF(VOL > \"VOLMA\",1,0);";
               
				}
			}
    }
}
