/*
 * Gives one line holding, for each bar, the highest high over the last 200 bars. It matches H52
 * but reads highs instead of closes.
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
/// Formula for H52H
/// </summary>
    public class H52H:FormulaBase {
        public H52H() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // A bar whose high rises above its close can set this line above H52's.
    FormulaData _52WHIGH_ =FormulaBase.HHV(H,200);
            return new FormulaPackage(new FormulaData[] { _52WHIGH_},"");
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
