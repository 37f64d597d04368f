/*
 * Marks a bullish cross only after a long bearish spell. On the bar itself, EMA(3) must cross
 * above EMA(10). The TMBearishCond formula must also have held on each of the 15 previous bars.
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
/// Formula for TMBullish15
/// </summary>
    public class TMBullish15:FormulaBase {
        public TMBullish15() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // REF offsets 1 through 15 cover the prior 15 bars. A single bar in that span with EMA(3) not
    // below EMA(10) clears the signal. Each lookup resolves TMBearishCond by name, so renaming
    // that formula breaks every term.
    FormulaData _TMBullish15P_ = FormulaBase.LONGCROSS(FML(DP,"EMA(3)"),FML(DP,"EMA(10)"),1) & FormulaBase.REF(FML(DP,"TMBearishCond"),1) & FormulaBase.REF(FML(DP,"TMBearishCond"),2) & FormulaBase.REF(FML(DP,"TMBearishCond"),3) & FormulaBase.REF(FML(DP,"TMBearishCond"),4) & FormulaBase.REF(FML(DP,"TMBearishCond"),5) & FormulaBase.REF(FML(DP,"TMBearishCond"),6) & FormulaBase.REF(FML(DP,"TMBearishCond"),7) & FormulaBase.REF(FML(DP,"TMBearishCond"),8) & FormulaBase.REF(FML(DP,"TMBearishCond"),9) & FormulaBase.REF(FML(DP,"TMBearishCond"),10) & FormulaBase.REF(FML(DP,"TMBearishCond"),11) & FormulaBase.REF(FML(DP,"TMBearishCond"),12) & FormulaBase.REF(FML(DP,"TMBearishCond"),13) & FormulaBase.REF(FML(DP,"TMBearishCond"),14) & FormulaBase.REF(FML(DP,"TMBearishCond"),15)
;
            return new FormulaPackage(new FormulaData[] { _TMBullish15P_},"");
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
