/*
 * Returns a single series, TSMACD, equal to EMA(CLOSE, SHORT) minus EMA(CLOSE, LONG). There is no
 * signal line, and LongName and Description are empty.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
	public class TSMACD : FormulaBase
	{
		public double LONG;
		public double SHORT;

		public TSMACD()
		{
			AddParam("LONG", "26", "20", "100", "");
			AddParam("SHORT", "12", "5", "100", "");
		}

		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            // With the two EMAs at 101 and 100, the result is 1.
            FormulaData TSMACD =EMA(CLOSE,SHORT)-EMA(CLOSE,LONG) ;TSMACD.Name = "TSMACD";
    
			return new FormulaPackage(new FormulaData[]{TSMACD});
		}

		public override string LongName
		{
			get { return ""; }
		}

		public override string Description
		{
			get { return ""; }
		}
	}
}
