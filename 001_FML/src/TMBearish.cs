/*
 * Marks the bar where EMA(13) crosses above EMA(3), using LONGCROSS with length 1. Both averages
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
/// Formula for TMBearish
/// </summary>
    public class TMBearish:FormulaBase {
        public TMBearish() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Argument order sets the direction; TMBullish passes the same pair reversed.
    FormulaData _TMBearish_ = FormulaBase.LONGCROSS(FML(DP,"EMA(13)"),FML(DP,"EMA(3)"),1);
    _TMBearish_.SetAttrs("1,0");
            return new FormulaPackage(new FormulaData[] { _TMBearish_},"");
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
