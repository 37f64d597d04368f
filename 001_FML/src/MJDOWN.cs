/*
 * Scores each bar on seven one-point conditions and outputs true where at least four hold. The
 * conditions come from a 5-bar range oscillator and its smoothings, a difference of 26- and 12-bar
 * EMAs, the referenced RSI, MACD and EMA formulas, a down candle and a volume jump. CNT starts at
 * zero and each step adds 1 or 0, so the order of the additions does not change the total.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class MJDOWN : FormulaBase
    {
      public MJDOWN()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;           
FormulaData A;
FormulaData K;
FormulaData D;
FormulaData DIFF;
FormulaData DEA;
FormulaData CNT;
// A places the close within the 5-bar low-to-high range on a 0 to 100 scale. For example, a low of
// 90, a high of 110 and a close of 95 give 25.
A=((CLOSE-LLV(LOW,5))/(HHV(HIGH,5)-LLV(LOW,5)))*100;
A.Name="A";			
// K smooths A over 3 bars, and D smooths K again over 3 bars, for use in the LONGCROSS test below.
K=MA(A,3);
K.Name="K";	
D=MA(K,3);
D.Name="D";		
DIFF=EMA(CLOSE,26)-EMA(CLOSE,12);
DIFF.Name="DIFF";	
DEA=EMA(DIFF,9);
DEA.Name="DEA";				
CNT=0;
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"RSI(14)[RSI]"),FML(DP,"RSI(9)[RSI]"),3),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(D,K,3),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(C<O,1,0 );
CNT.Name="CNT";				
// Scores only when the referenced MACD value is below zero and the DIFF/DEA LONGCROSS test with
// argument 5 also holds.
CNT=CNT+IF(FML(DP,"MACD[MACD]")<0 & LONGCROSS(DIFF,DEA,5),1,0 );
CNT.Name="CNT";				
// For example, with volumes of 100 and 120 the 2-bar average is 110, which sets the bar at 165; a
// volume of 120 misses it.
CNT=CNT+IF(VOL>=MA(VOL,2)*1.5 ,1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(13)"),FML(DP,"EMA(5)"),3 ),1,0 );
CNT.Name="CNT";				
CNT=CNT+IF(LONGCROSS(FML(DP,"EMA(26)"),FML(DP,"EMA(5)"),3 ),1,0 );
CNT.Name="CNT";				
// Seven tests give a CNT from 0 to 7, so four or more passing yields 1.
FormulaData A1=CNT>=4;
return new FormulaPackage(new FormulaData[]{A1},"");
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
