/*
 * Gives one line holding, for each bar, the lowest close over the last 200 bars, found with LLV on
 * the close series.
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
/// Formula for L52
/// </summary>
    public class L52:FormulaBase {
        public L52() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Example: a low close 201 bars back no longer counts on the current bar.
    FormulaData _52L_ =FormulaBase.LLV(C,200);
            return new FormulaPackage(new FormulaData[] { _52L_},"");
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
