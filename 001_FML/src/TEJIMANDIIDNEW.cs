/*
 * Colours price bars by the order of two moving averages: green where EMA(5) is above EMA(13), red
 * where it is below. The layout matches NIFTY60 with a different pair of averages. Each output
 * keeps STOCK bars under its condition and NaN elsewhere.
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
/// Formula for TEJIMANDIIDNEW
/// </summary>
    public class TEJIMANDIIDNEW:FormulaBase {
        public TEJIMANDIIDNEW() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    FormulaData _LONG_ =(FML(DP,"EMA(5)") > FML(DP,"EMA(13)"));
    _LONG_.Name = "LONG";
    FormulaData _SHORT_ =(FML(DP,"EMA(5)") < FML(DP,"EMA(13)"));
    _SHORT_.Name = "SHORT";
    // Bars where the two averages are equal match neither condition and are not drawn.
    FormulaData _GF_ = FormulaBase.IF(_LONG_==1,STOCK,double.NaN);
    _GF_.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
    FormulaData _RF_ = FormulaBase.IF(_SHORT_==1,STOCK,double.NaN);
    _RF_.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            // Text and value labels are turned off before the two series are returned.
            SETTEXTVISIBLE(false);            SETVALUETEXTMODE("None");            return new FormulaPackage(new FormulaData[] { _GF_,_RF_},"");
        }
        public override string LongName {
            get {
                return "Formula for Intraday tejimandi";
            }
        }
        public override string Description {
            get {
                return "";
            }
        }
    }
}
