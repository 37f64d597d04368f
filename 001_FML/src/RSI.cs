/*
 * Produces a relative strength line from bar-to-bar changes in the close, scaled to 0..100, with
 * two fixed reference lines at 70 and 30. N1 sets the smoothing period. C only chooses the line
 * colour.
 */
namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;
    using System;

    public class RSI : FormulaBase
    {
        public double C;
        public double N1;

        public RSI()
        {
            base.AddParam("N1", "14", "2", "100", "Period", FormulaParamType.Value);
            // C is limited to the range 1..2. Only the exact value 1 gives red, and every other
            // value gives black.
            base.AddParam("C", "1", "1", "2", "Line Style", FormulaParamType.Value);
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            // LC shifts the close back one bar, so each bar's change is measured against the bar
            // before it.
            FormulaData LC = REF(base.CLOSE, 1.0);
            LC.Name = "LC";
            // Pairing the change with 0 under MAX keeps only gains; down bars count as 0.
            // Example: an averaged gain of 2 over an averaged absolute move of 5 gives 40.
            FormulaData RSI = (SMA(MAX(base.CLOSE - LC, 0.0), this.N1, 1.0) / SMA(ABS((base.CLOSE - LC)), this.N1, 1.0)) * 100.0;
            RSI.Name = "RSI";
            // The constants 70 and 30 become flat series that the chart draws as guide lines next
            // to RSI, styled separately from it.
            FormulaData UpperBand = 70.0;
            UpperBand.SetAttrs("HighSpeed,ColorBlue");
            FormulaData LowerBand = 30.0;
            LowerBand.SetAttrs("HighSpeed,ColorBlue");
            // The colour is applied after the bands are built. Only the RSI series is affected.
            base.SETATTR(RSI, (this.C == 1.0) ? "ColorRed" : "ColorBlack");
            return new FormulaPackage(new FormulaData[] { RSI, UpperBand, LowerBand }, "");
        }

        public override string Description =>
            "The Relative Strength Index was introduced by Welles Wilder. It is an indicator for overbought / oversold conditions. It is going up when the market is strong, and down, when the market is weak. The oscillation range is between 0 and 100.\n\nThe indicator is non-linear, it is moving faster in the middle of its range, and slower - in the overbought / oversold territory.\n\nThe RSI should not be confused with the relative strength indicator which is used to compare stocks to each other.\n\n";

        public override string LongName =>
            "Relative Strength Index";
    }
}
