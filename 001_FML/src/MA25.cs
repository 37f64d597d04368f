/*
 * Produces one line named MA25: the value of the MA(32) formula raised by a quarter. MA(32) is
 * evaluated by name on the same provider through FML.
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
/// Formula for MA25
/// </summary>
    public class MA25:FormulaBase {

        public double N;
        public MA25() {
                                              
// Registers N as a digit parameter with default 35 and both bounds 0.
AddParam("N","35","0","0","",FormulaParamType.DIGIT);
        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Example: an MA(32) value of 80 gives 80 + 20 = 100.
    FormulaData _MA25_ = FML(DP,"MA(32)") + FML(DP,"MA(32)") * 0.25;
    _MA25_.Name = "MA25";
            return new FormulaPackage(new FormulaData[] { _MA25_},"");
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
