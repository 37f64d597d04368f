/*
 * Encodes EMA(3) and EMA(10) crossings as one number per bar: 1 where EMA(3) crosses above
 * EMA(10), 2 where EMA(10) crosses above EMA(3), and 0 on other bars.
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
/// Formula for TejiMandiID
/// </summary>
    public class TejiMandiID:FormulaBase {
        public TejiMandiID() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Starts from a zero series so each cross test can be added as its own term.
    FormulaData _FINALSIGNAL_ = (FormulaData)0;
    _FINALSIGNAL_.Name = "FINALSIGNAL";
    // IF turns each LONGCROSS result into a fixed number or 0 before it is added.
    _FINALSIGNAL_ = _FINALSIGNAL_ + FormulaBase.IF(FormulaBase.LONGCROSS(FML(DP,"EMA(3)"),FML(DP,"EMA(10)"),1), 1, 0);
    _FINALSIGNAL_.Name = "FINALSIGNAL";
    // The down cross adds 2, not 1, so the direction can be read from the value alone.
    _FINALSIGNAL_ = _FINALSIGNAL_ + FormulaBase.IF(FormulaBase.LONGCROSS(FML(DP,"EMA(10)"),FML(DP,"EMA(3)"),1), 2, 0);
    _FINALSIGNAL_.Name = "FINALSIGNAL";
            return new FormulaPackage(new FormulaData[] { _FINALSIGNAL_},"");
        }
        public override string LongName {
            get {
                return "Formula for Intraday tejimandi";
            }
        }
        public override string Description {
            get {
                return "LONG:=\"EMA(3)\">\"EMA(10)\";\nSHORT:=\"EMA(3)\"<\"EMA(10)\";";
            }
        }
    }
}
