/*
 * Computes one output series as the sum of four MA(C, ...) series over the periods N1 to N4,
 * divided by 4, and returns it alone in a FormulaPackage.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;
using System.ComponentModel;


namespace FML
{
	public class BBI : FormulaBase
	{
		public double N1;
		public double N2;
		public double N3;
		public double N4;

		public BBI()
		{
			AddParam("N1","3","1","100","",FormulaParamType.GENERAL);
			AddParam("N2","6","1","100","",FormulaParamType.GENERAL);
			AddParam("N3","12","1","100","",FormulaParamType.GENERAL);
			AddParam("N4","24","1","100","",FormulaParamType.GENERAL);
		}
		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            FormulaData _BBI;
			// Each term carries the same weight. For example, terms of 10, 11, 12 and 13 give 46 /
			// 4 = 11.5.
			_BBI = (MA(C,N1)+MA(C,N2)+MA(C,N3)+MA(C,N4))/4;

			return new FormulaPackage(new FormulaData[]{_BBI});
		}

		public override string LongName
		{
			get { return "Bullish-Bearish Indicator"; }
		}

		public override string Description
		{
			get { return "algorithm\n\nBBI = a weighted sum of the other indicators that have a bullish trend."; }
		}
	}
}
