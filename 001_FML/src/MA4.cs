/*
 * Returns four MA(CLOSE, ...) series, one for each period P1 to P4, named MA1 to MA4 in the order
 * they are packaged.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
	public class MA4 : FormulaBase
	{
		/// <summary>
		/// Run reads each of these fields as the period for one MA call. Each field name matches a
		/// parameter registered in the constructor.
		/// </summary>
		public double P1;
		public double P2;
		public double P3;
		public double P4;

		public MA4()
		{
			AddParam("P1","5","0","300","");
			AddParam("P2","10","0","300","");
			AddParam("P3","20","0","300","");
			AddParam("P4","30","0","300","");
		}
		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            // Each MA call reads only CLOSE and its own period, so the four series are independent
            // of one another. Their position in the returned array is the only thing that ties
            // them together.
            FormulaData FDMA1 = MA(CLOSE, P1);
            FDMA1.Name = "MA1";

            FormulaData FDMA2 = MA(CLOSE, P2);
            FDMA2.Name = "MA2";

            FormulaData FDMA3 = MA(CLOSE, P3);
            FDMA3.Name = "MA3";

            FormulaData FDMA4 = MA(CLOSE, P4);
            FDMA4.Name = "MA4";

            return new FormulaPackage(new FormulaData[] { FDMA1, FDMA2, FDMA3, FDMA4});
		}

		public override string LongName
		{
			get { return "Moving Averages"; }
		}

		public override string Description
		{
            get {return "Moving averages are used to help identify the trend of prices.  By creating an average of prices, that \"moves\" with the addition of new data, the price action on the security being analyzed is \"smoothed\".  In other words, by calculating the average value of a underlying security or indicator, day to day fluctuations are reduced in importance and what remains is a stronger indication of the trend of prices over the period being analyzed."; }
		}
	}
}
