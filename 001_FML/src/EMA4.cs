/*
 * Returns four EMA series of CLOSE, one for each period P1 to P4, in that order.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
	public class EMA4 : Easychart.Finance.FormulaBase
	{

		public double P1;
		public double P2;
		public double P3;
		public double P4;

		public EMA4()
		{
			AddParam("P1","5","1","300","");
			AddParam("P2","10","1","300","");
			AddParam("P3","20","1","300","");
			AddParam("P4","60","1","300","");
		}
		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            // These series are named MA1 to MA4 even though they come from EMA. As a result they
            // carry the same names as the lines returned by MA4.
            FormulaData FDMA1 = EMA(CLOSE, P1);
            FDMA1.Name = "MA1";

            FormulaData FDMA2 = EMA(CLOSE, P2);
            FDMA2.Name = "MA2";

            FormulaData FDMA3 = EMA(CLOSE, P3);
            FDMA3.Name = "MA3";

            FormulaData FDMA4 = EMA(CLOSE, P4);
            FDMA4.Name = "MA4";

            // The position in this array sets the order in the package: P1's series comes first
            // and P4's comes last.
            return new FormulaPackage(new FormulaData[] { FDMA1, FDMA2, FDMA3, FDMA4 });
		}

		public override string LongName
		{
			get { return "Exponential Moving Averages"; }
		}

		public override string Description
		{
			get { return "An exponential moving average (EMA) is calculated by adding a percentage of yesterday's moving average to a percentage of today's closing value.  In this way an investor can put more emphasis on more recent data and less weight on past data in the calculation of the moving average."; }
		}
	}
}
