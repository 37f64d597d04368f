/*
 * Colours price bars by which side of EMA(60) they close on: green above, red below. Each output
 * keeps the STOCK bars where its condition is 1 and NaN elsewhere, so each bar appears in at most
 * one colour.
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
/// Formula for NIFTY60
/// </summary>
    public class NIFTY60:FormulaBase {
        public NIFTY60() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    FormulaData _LONG_ =(FML(DP,"CLOSE") > FML(DP,"EMA(60)"));
    _LONG_.Name = "LONG";
    FormulaData _SHORT_ =(FML(DP,"CLOSE") < FML(DP,"EMA(60)"));
    _SHORT_.Name = "SHORT";
    // A close exactly equal to EMA(60) fails both tests, so that bar is not drawn.
    FormulaData _GF_ = FormulaBase.IF(_LONG_==1,STOCK,double.NaN);
    _GF_.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
    FormulaData _RF_ = FormulaBase.IF(_SHORT_==1,STOCK,double.NaN);
    _RF_.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            // Text and value labels are turned off before the two bar series are returned.
            SETTEXTVISIBLE(false);            SETVALUETEXTMODE("None");            return new FormulaPackage(new FormulaData[] { _GF_,_RF_},"");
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
