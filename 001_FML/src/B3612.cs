/*
 * Computes two spread series from simple moving averages of the close and returns them together in
 * one package. Each series is a shorter-period average minus a longer-period average.
 */
namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;

    public class B3612 : FormulaBase
    {
        public B3612()
        {
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            // B36 is the 3-bar average minus the 6-bar average. For example, averages of 10, 9 and
            // 8 give B36 = 1 and B612 = 1.
            FormulaData B36 = MA(base.CLOSE, 3.0) - MA(base.CLOSE, 6.0);
            B36.Name = "B36";
            FormulaData B612 = MA(base.CLOSE, 6.0) - MA(base.CLOSE, 12.0);
            B612.Name = "B612";
            return new FormulaPackage(new FormulaData[] { B36, B612 }, "");
        }

        public override string Description =>
            "";

        public override string LongName =>
            "Bias3-Bias6 and Bias6-Bias12";
    }
}
