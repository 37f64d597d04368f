/*
 * Marks the bar where EMA(3) crosses above EMA(13), using LONGCROSS with length 1. Both averages
 * come from formulas evaluated by name through FML.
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
/// Formula for TMBullish
/// </summary>
    public class TMBullish:FormulaBase {
        public TMBullish() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Argument order sets the direction; TMBearish passes the same pair reversed.
    FormulaData _TMBullish_ = FormulaBase.LONGCROSS(FML(DP,"EMA(3)"),FML(DP,"EMA(13)"),1);
    _TMBullish_.SetAttrs("1,0");
            return new FormulaPackage(new FormulaData[] { _TMBullish_},"");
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
