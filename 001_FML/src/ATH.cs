/*
 * Gives one chart line: for each bar, the highest close over a window of 200000 bars. HHV computes
 * it over the close series, and it is the only series in the returned package.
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
/// Formula for ATH
/// </summary>
    public class ATH:FormulaBase {
        public ATH() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // This window is far wider than the 200 bars used by H52.
    FormulaData _ATHH_ =FormulaBase.HHV(C,200000);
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
