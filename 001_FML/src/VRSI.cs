/*
 * Applies the relative-strength calculation to volume instead of price. Smoothed volume increases
 * over N bars are divided by smoothed absolute volume changes and scaled by 100.
 */
namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;
    using System;

    public class VRSI : FormulaBase
    {
        public double N;

        public VRSI()
        {
            base.AddParam("N", "6", "1", "100", "", FormulaParamType.Value);
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            // For example, an averaged increase of 30 against an averaged absolute change of 60
            // gives 50.
            FormulaData VRSI = (SMA(MAX(base.VOL - REF(base.VOL, 1.0), 0.0), this.N, 1.0) / SMA(ABS((base.VOL - REF(base.VOL, 1.0))), this.N, 1.0)) * 100.0;
            return new FormulaPackage(new FormulaData[] { VRSI }, "");
        }

        public override string Description =>
            "Volumn RSI";

        public override string LongName =>
            "Volumn Relative Strength Index";
    }
}
