/*
 * Marks a bearish cross only after a long bullish spell. On the bar itself, EMA(10) must cross
 * above EMA(3). The TMBullishCond formula must also have held on each of the 15 previous bars.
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
/// Formula for TMBearish15
/// </summary>
    public class TMBearish15:FormulaBase {
        public TMBearish15() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // REF offsets 1 through 15 cover the prior 15 bars. A single bar in that span with EMA(3) not
    // above EMA(10) clears the signal. Each lookup resolves TMBullishCond by name, so renaming
    // that formula breaks every term.
    FormulaData _TMBearish15P_ = FormulaBase.LONGCROSS(FML(DP,"EMA(10)"),FML(DP,"EMA(3)"),1) & FormulaBase.REF(FML(DP,"TMBullishCond"),1) & FormulaBase.REF(FML(DP,"TMBullishCond"),2) & FormulaBase.REF(FML(DP,"TMBullishCond"),3) & FormulaBase.REF(FML(DP,"TMBullishCond"),4) & FormulaBase.REF(FML(DP,"TMBullishCond"),5) & FormulaBase.REF(FML(DP,"TMBullishCond"),6) & FormulaBase.REF(FML(DP,"TMBullishCond"),7) & FormulaBase.REF(FML(DP,"TMBullishCond"),8) & FormulaBase.REF(FML(DP,"TMBullishCond"),9) & FormulaBase.REF(FML(DP,"TMBullishCond"),10) & FormulaBase.REF(FML(DP,"TMBullishCond"),11) & FormulaBase.REF(FML(DP,"TMBullishCond"),12) & FormulaBase.REF(FML(DP,"TMBullishCond"),13) & FormulaBase.REF(FML(DP,"TMBullishCond"),14) & FormulaBase.REF(FML(DP,"TMBullishCond"),15)
;
            return new FormulaPackage(new FormulaData[] { _TMBearish15P_},"");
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
