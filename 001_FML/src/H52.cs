/*
 * Gives one line holding, for each bar, the highest close over the last 200 bars, found with HHV
 * on the close series.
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
/// Formula for H52
/// </summary>
    public class H52:FormulaBase {
        public H52() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Example: on bar 250 the window spans bars 51 through 250, so an older peak drops out.
    FormulaData _52H_ =FormulaBase.HHV(C,200);
            return new FormulaPackage(new FormulaData[] { _52H_},"");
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
