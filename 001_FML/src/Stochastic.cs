namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;

    public class Stochastic : FormulaBase
    {
        public double M1;
        public double M2;
        public double N;

        public Stochastic()
        {
            base.AddParam("N", "14", "1", "100", "", FormulaParamType.Value);
            base.AddParam("M1", "3", "2", "50", "", FormulaParamType.Value);
            base.AddParam("M2", "3", "2", "50", "", FormulaParamType.Value);
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            // Raw stochastic: where the close sits within the N-bar low-high range. Example: low
            // 10, high 20, close 15 gives 50.
            FormulaData data = (((base.CLOSE - LLV(base.LOW, this.N)) / (HHV(base.HIGH, this.N) - LLV(base.LOW, this.N))) * 100.0);
            data.Name = "A";
            // K smooths the raw value over M1 bars, and D smooths K again over M2 bars.
            FormulaData data2 = MA(data, this.M1);
            data2.Name = "K";
            data2.SetAttrs("ColorRed");
            FormulaData data3 = MA(data2, this.M2);
            data3.Name = "D";
            data3.SetAttrs("ColorBlack,StyleDash");
            // S reuses the raw series A.
            FormulaData data4 = data;
            data4.Name = "S";
            data4.SetAttrs("ColorGreen");
            // Guide levels at 80 and 20 mark the overbought and oversold bands.
            FormulaData data5 = 80.0;
            data5.SetAttrs("HighSpeed,ColorBlue");
            FormulaData data6 = 20.0;
            data6.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { data2, data3, data4, data5, data6 }, "");
        }

        public override string Description =>
            "The Slow Stochastic applies further smoothing to the Stochastic oscillator, to reduce volatility and improve signal accuracy.\n\n\n";

        public override string LongName =>
            "Stochastic";
    }
}
