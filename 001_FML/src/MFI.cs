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
            // Typical price. Example: high 12, low 9, close 9 gives 10.
            FormulaData data = (((base.HIGH + base.LOW) + base.CLOSE) / 3.0);
            data.Name = "TP";
            FormulaData data2 = data * base.V;
            data2.Name = "MF";
            FormulaData data3 = REF(data, 1.0);
            data3.Name = "LTP";
            // Bars whose typical price is unchanged count as positive.
            FormulaData data4 = Easychart.Finance.FormulaBase.IF((data >= data3), data2, 0.0);
            data4.Name = "PMF";
            FormulaData data5 = Easychart.Finance.FormulaBase.IF((data < data3), data2, 0.0);
            data5.Name = "NMF";
            FormulaData data6 = SMA(data4, this.N, 1.0) / SMA(data5, this.N, 1.0);
            data6.Name = "MR";
            // Maps the ratio onto 0..100. Example: MR = 3 gives 100 - 25 = 75.
            FormulaData data7 = 100.0 - (100.0 / (1.0 + data6));
            data7.Name = "MFI";
            return new FormulaPackage(new FormulaData[] { data7 }, "");
        }

        public override string Description =>
            "";

        public override string LongName =>
            "Money Flow";
    }
}
