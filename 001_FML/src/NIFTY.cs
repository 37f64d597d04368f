/*
 * Draws icons where the close crosses its N-bar moving average: one icon below the low on an
 * upward cross and another at the high on a downward cross. N is a user parameter with a default
 * of 20 and a range of 0 to 200. Text and value labels are switched off, so only the icons show.
 */
using System.Windows.Forms;
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
    public class NIFTY : FormulaBase
    {
      /// <summary>
      /// Averaging length used by every MA call in Run; its name matches the parameter registered
      /// in the constructor.
      /// </summary>
      public double N;

      public NIFTY()
        {
                    AddParam("N","20","0","200","Days", FormulaParamType.DOUBLE);

        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
FormulaData lv13dsma=MA(CLOSE,N);
lv13dsma.Name="lv13dsma";				
// This is the same average taken on the close shifted back one bar. LONG and SHORT can therefore
// compare today's close with today's average, and yesterday's close with yesterday's average.
FormulaData lv13dsmap=MA(REF(CLOSE,1),N);
lv13dsmap.Name="lv13dsmap";				
FormulaData sv13dsma=MA(CLOSE,N);
sv13dsma.Name="sv13dsma";				
FormulaData sv13dsmap=MA(REF(CLOSE,1),N);
sv13dsmap.Name="sv13dsmap";				
// For example, yesterday's close of 98 under an average of 99 and today's close of 102 over an
// average of 100 give LONG 1.
FormulaData LONG=CLOSE>lv13dsma & REF(CLOSE,1)<lv13dsmap;
LONG.Name="LONG";				
FormulaData SHORT=CLOSE<sv13dsma & REF(CLOSE,1)>sv13dsmap;
SHORT.Name="SHORT";				
// Sets the up-cross icon 1% below the low, so a low of 200 places it at 198.
FormulaData LOWONEPER=LOW-(LOW*0.01);
LOWONEPER.Name="LOWONEPER";				
FormulaData A=DRAWICON(LONG==1,LOWONEPER,"01.gif");
FormulaData A1=DRAWICON(SHORT==1,HIGH,"02.gif");
SETTEXTVISIBLE(false);
SETVALUETEXTMODE("None");
return new FormulaPackage(new FormulaData[]{A,A1},"");
}
    
        public override string LongName
        {
            get
            {
                return "Nifty Signal";
            }
        }

        public override string Description
        {
            get
            {return "\n\n\nIF(LONG==1,STOCK,NAN),MONOSTOCK,BRUSHGREEN,COLORGREEN;\nIF(SHORT==1,STOCK,NAN),MONOSTOCK,BRUSHRED,COLORRED;";
               
				}
			}
    }
}
