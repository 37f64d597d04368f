/*
 * Encodes EMA(5) and EMA(13) crossings as one number per bar, using the same scheme as
 * TejiMandiID. It yields 1 where EMA(5) crosses above EMA(13), 2 where EMA(13) crosses above
 * EMA(5), and 0 otherwise.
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
/// Formula for TejiMandiNewID
/// </summary>
    public class TejiMandiNewID:FormulaBase {
        public TejiMandiNewID() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Starts from a zero series so each cross test can be added as its own term.
    FormulaData _FINALSIGNAL_ = (FormulaData)0;
    _FINALSIGNAL_.Name = "FINALSIGNAL";
    _FINALSIGNAL_ = _FINALSIGNAL_ + FormulaBase.IF(FormulaBase.LONGCROSS(FML(DP,"EMA(5)"),FML(DP,"EMA(13)"),1), 1, 0);
    _FINALSIGNAL_.Name = "FINALSIGNAL";
    // The down cross adds 2, not 1, so the direction can be read from the value alone.
    _FINALSIGNAL_ = _FINALSIGNAL_ + FormulaBase.IF(FormulaBase.LONGCROSS(FML(DP,"EMA(13)"),FML(DP,"EMA(5)"),1), 2, 0);
    _FINALSIGNAL_.Name = "FINALSIGNAL";
            return new FormulaPackage(new FormulaData[] { _FINALSIGNAL_},"");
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
