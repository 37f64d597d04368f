/*
 * Returns MTM, the value of CLOSE minus REF(CLOSE, N), and MTMMA, which applies MA with period N1
 * to MTM.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
	public class MTM : FormulaBase
	{
		public double N;
		public double N1;
		public MTM()
		{
			AddParam("N","6","1","100","");
			AddParam("N1","6","1","100","");
		}

		public override FormulaPackage Run(IDataProvider DP)
		{
			DataProvider = DP; //data
    
            FormulaData MTM;
            FormulaData MTMMA;
			// With CLOSE at 52 and REF(CLOSE, N) at 50, MTM is 2. A positive value means the first
			// term is the larger one.
			MTM = CLOSE - REF(CLOSE, N);
			MTM.Name = "MTM";
			// MTMMA is built from MTM, so the two steps must stay in this order. N and N1 are
			// separate fields and can be set independently.
			MTMMA = MA(MTM, N1);
			MTMMA.Name = "MTMMA";

			return new FormulaPackage(new FormulaData[]{MTM, MTMMA});
		}

		public override string LongName
		{
			get { return "Momentum"; }
		}

		public override string Description
		{
			get {return "The Momentum is simply the difference between the current point (price or something else) and the point N periods ago.\n" +
                        "\n" +
                        "Usage:\n" +
                        "\n" +
                        "The rising line signals that the uptrend is getting stronger, the horizontal line at zero level means there is no trend, and falling line means the downtrend is getting stronger.\n" +
                        "\n" +
                        "The momentum can be used for identifying trends, overbought/oversold conditions and divergences.\n";}
		}
	}
}
