/*
 * Gives a condition line that is true on bars where the 3-bar EMA of the close is above the 10-bar
 * EMA. The EMAs are computed directly rather than through FML.
 */
namespace FML{
    #region using
    using System.Windows.Forms;
    using Easychart.Finance;
    using Easychart.Finance.Win32;
    using Easychart.Finance.DataProvider;
    using Easychart.Finance.Indicator;
    #endregion

/// <summary>
/// Formula for TMBullishCond
/// </summary>
    public class TMBullishCond:FormulaBase {
        public TMBullishCond() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // The comparison is strict, so equal averages give false. TMBearish15 reads this line at
    // offsets 1 to 15.
    FormulaData _TMBullishCond_ = FormulaBase.EMA(CLOSE,3)>FormulaBase.EMA(CLOSE,10);
            return new FormulaPackage(new FormulaData[] { _TMBullishCond_},"");
        }
        public override string LongName {
            get {
                return "";
            }
        }
        public override string Description {
            get {
                return "";
            }
        }
    }
}
