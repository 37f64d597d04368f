using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
	/// <summary>
	/// PPO is an indicator which attempts to assess the momentum of price activity by the use of two or more moving averages, for a predefined time frame period.
	/// </summary>
	public class PPO : FormulaBase
	{

		public double LONG;
		public double SHORT;

		public double N;


		public PPO()
		{
			AddParam("LONG","26","5","100","");
			AddParam("SHORT","12","2","40","");
			AddParam("N","9","1","100","");
		}
		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            // The MACD line expressed as a percent of the long EMA, so values compare across price
            // levels; 102 against 100 gives 2.
            FormulaData ppo = (EMA(CLOSE,SHORT)-EMA(CLOSE,LONG))/EMA(CLOSE,LONG)*100;
            ppo.Name = "PPO";
            // The signal line is the N-bar EMA of PPO.
            FormulaData Average = EMA(ppo, N);  

			return new FormulaPackage(new FormulaData[]{ppo,Average});
		}

		public override string LongName
		{
			get { return "Price Oscillator"; }
		}

		public override string Description
		{
            get { return "An indicator which attempts to assess the momentum of price activity by the use of two or more moving averages, for a predefined time frame period."; }
		}
	}
}
