/*
 * Smooths a rate-of-change line: the ROC output of the ROC(14,6) formula is fetched through FML
 * and averaged over 10 bars with MA.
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
/// Formula for ROSBS
/// </summary>
    public class ROSBS:FormulaBase {
        public ROSBS() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // The [ROC] suffix picks that named line from the formula's outputs.
    FormulaData _ROSBS_ =FormulaBase.MA(FML(DP,"ROC(14,6)[ROC]"),10);
            return new FormulaPackage(new FormulaData[] { _ROSBS_},"");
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
