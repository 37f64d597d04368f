/*
 * Gives one line holding, for each bar, the lowest low over the last 200 bars. It matches L52 but
 * reads lows instead of closes.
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
/// Formula for L52L
/// </summary>
    public class L52L:FormulaBase {
        public L52L() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // A bar's low never exceeds its close, so this line sits at or below L52's.
    FormulaData _52WLOW_ =FormulaBase.LLV(L,200);
            return new FormulaPackage(new FormulaData[] { _52WLOW_},"");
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
