/*
 * Gives one chart line: for each bar, the highest high over a window of 200000 bars. HHV computes
 * it over the high series, where ATH uses the close.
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
/// Formula for ATHH
/// </summary>
    public class ATHH:FormulaBase {
        public ATHH() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Only the input series differs from ATH; the window is the same.
    FormulaData _ATHH_ =FormulaBase.HHV(H,200000);
            return new FormulaPackage(new FormulaData[] { _ATHH_},"");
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
