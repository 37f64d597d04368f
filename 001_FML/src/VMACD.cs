/*
 * Applies the same steps as MACD to VOL. DIFF is EMA(VOL, SHORT) minus EMA(VOL, LONG), DEA is the
 * EMA of DIFF over M, and MACD is DIFF minus DEA.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
	public class VMACD : FormulaBase
	{
		public double SHORT;
		public double LONG;
		public double M;
		public VMACD()
		{
			AddParam("SHORT","12","1","50","");
			AddParam("LONG","26","20","100","");
			AddParam("M","9","30","50","");
		}

		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            FormulaData VMACD = EMA(VOL, SHORT) - EMA(VOL, LONG);
            VMACD.Name = "DIFF";
            FormulaData EMA_VMACD = EMA(VMACD, M);
            EMA_VMACD.Name = "DEA";
            // With DIFF at 500 and DEA at 300 this is 200. The packaged series carry the names
            // DIFF, DEA and MACD, not the local variable names.
            FormulaData HistValue = VMACD - EMA_VMACD;
            HistValue.Name = "MACD";
            HistValue.SetAttrs(" COLORSTICK");

            return new FormulaPackage(new FormulaData[] { VMACD, EMA_VMACD, HistValue });
		}

		public override string LongName
		{
			get { return "Volumn Moving Average Convergence Divergence"; }
		}

		public override string Description
		{
			get { return ""; }
		}
	}
}
