/*
 * Builds a money-flow oscillator. Typical price times volume is split into up-flow and down-flow
 * by comparing each bar's typical price with the previous bar's. Each side is smoothed over N
 * bars, and their ratio is mapped onto a 0 to 100 scale.
 */
namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;

    public class MFI : FormulaBase
    {
        public double N;

        public MFI()
        {
            base.AddParam("N", "14", "1", "100", "", FormulaParamType.Value);
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            FormulaData TP = (((base.HIGH + base.LOW) + base.CLOSE) / 3.0);
            TP.Name = "TP";
            FormulaData MF = TP * base.V;
            MF.Name = "MF";
            FormulaData LTP = REF(TP, 1.0);
            LTP.Name = "LTP";
            // The test is >=, so a bar whose typical price equals the previous one counts fully as
            // up-flow and adds zero to NMF.
            FormulaData PMF = Easychart.Finance.FormulaBase.IF((TP >= LTP), MF, 0.0);
            PMF.Name = "PMF";
            FormulaData NMF = Easychart.Finance.FormulaBase.IF((TP < LTP), MF, 0.0);
            NMF.Name = "NMF";
            FormulaData MR = SMA(PMF, this.N, 1.0) / SMA(NMF, this.N, 1.0);
            MR.Name = "MR";
            // This maps MR into 0..100. For example, an MR of 3 gives 100 - 100/4 = 75.
            FormulaData MFI = 100.0 - (100.0 / (1.0 + MR));
            MFI.Name = "MFI";
            return new FormulaPackage(new FormulaData[] { MFI }, "");
        }

        public override string Description =>
            "";

        public override string LongName =>
            "Money Flow";
    }
}
