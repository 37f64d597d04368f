/*
 * Produces a slow stochastic. A is the close's position within the N-bar low-to-high range, as a
 * percentage. It is smoothed by an M1-bar average into K, then by an M2-bar average into D. The
 * output also includes the raw percentage as S and guide lines at 80 and 20.
 */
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
            // For example, a close of 15, a lowest low of 10 and a highest high of 20 give
            // (15-10)/(20-10)*100 = 50.
            FormulaData A = (((base.CLOSE - LLV(base.LOW, this.N)) / (HHV(base.HIGH, this.N) - LLV(base.LOW, this.N))) * 100.0);
            A.Name = "A";
            FormulaData K = MA(A, this.M1);
            K.Name = "K";
            K.SetAttrs("ColorRed");
            // D averages K rather than A, so it is smoothed twice and lags K.
            FormulaData D = MA(K, this.M2);
            D.Name = "D";
            D.SetAttrs("ColorBlack,StyleDash");
            // S is the unsmoothed percentage A, output as a third line in green alongside K and D.
            FormulaData S = A;
            S.Name = "S";
            S.SetAttrs("ColorGreen");
            FormulaData UpperBand = 80.0;
            UpperBand.SetAttrs("HighSpeed,ColorBlue");
            FormulaData LowerBand = 20.0;
            LowerBand.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { K, D, S, UpperBand, LowerBand }, "");
        }

        public override string Description =>
            "The Slow Stochastic applies further smoothing to the Stochastic oscillator, to reduce volatility and improve signal accuracy.\n\n\n";

        public override string LongName =>
            "Stochastic";
    }
}
