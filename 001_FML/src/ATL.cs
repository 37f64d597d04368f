/*
 * Gives one chart line: for each bar, the lowest close over a window of 200000 bars. LLV computes
 * it over the close series, and it is the only series in the package.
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
/// Formula for ATL
/// </summary>
    public class ATL:FormulaBase {
        public ATL() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Counterpart to ATH: LLV takes the minimum where HHV takes the maximum, over the same window.
    FormulaData _ATL_ =FormulaBase.LLV(C,200000);
            return new FormulaPackage(new FormulaData[] { _ATL_},"");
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
