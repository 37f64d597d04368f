/*
 * Builds the MACD line as EMA(CLOSE, SHORT) minus EMA(CLOSE, LONG) and a second line, EMACD, which
 * is the EMA of MACD over M. It also builds a line from the literal 0. Each line is given display
 * attributes through SetAttrs, and all three are returned in that order.
 */
using System.Linq;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
	public class MACD : Easychart.Finance.FormulaBase
	{
		/// <summary>
		/// 长周期EMA
		/// </summary>
		public double LONG;  
		public double SHORT;
		public double M;
		public MACD()
		{
			AddParam("LONG","26","1","200","Long");
			AddParam("SHORT","12","1","100","Short");
			AddParam("M","9","2","60","Signal time period");

		}

		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
            // With EMA(CLOSE, SHORT) at 101.5 and EMA(CLOSE, LONG) at 100, MACD is 1.5. The local
            // variable can share the class name because it is declared inside Run.
            FormulaData MACD = EMA(CLOSE, SHORT) - EMA(CLOSE, LONG);
            MACD.Name = "MACD";
            MACD.SetAttrs("ColorRed");

            // Unlike MACD, EMACD has no Name set here. It takes its look only from its attribute
            // string.
            FormulaData EMACD = EMA(MACD, M);
            EMACD.SetAttrs("ColorRed,StyleDash");

            FormulaData ZeroLine = 0;

            ZeroLine.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { MACD, EMACD, ZeroLine});
		}

		public override string LongName
		{
            get { return "Moving Average Convergence Divergence"; }
		}

		public override string Description
		{
			// The first lines of this text are formula-language statements and the rest is prose.
			// Everything is returned as one string joined with newlines.
			get {return "IF(MACD-EMACD>0,GETSTOCK(0,MACD-EMACD,MACD-EMACD,0),GETSTOCK(0,MACD-EMACD,0,MACD-EMACD));\n" +
                        "@SETTEXTVISIBLE(EMACD,false);\n" + 
                        "EMACD:=EMA(MACD,M);" + "\n\n\n" +
                        "The Moving Average Convergence/Divergence indicator (MACD) is calculated by subtracting the value of a 26-period exponential moving average from a 12-period exponential moving average (EMA). A 9-period dotted exponential moving average (the \"signal line\") of the difference between the 26 and 12 period EMA is used as the signal line.\n\n" +
                        "The basic MACD trading rule is to sell when the MACD falls below its 9 day signal line and to buy when the MACD rises above the 9 day signal line.  Traders sometimes vary the calculation period of the signal line and may use different moving average lengths in calculating the MACD dependent on the security and trading strategy."; }
		}
	}
}
