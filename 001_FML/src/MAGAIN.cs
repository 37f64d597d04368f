/*
 * Flags bars with a strong up move on enough volume. Two tests each add one to a counter, and the
 * output is true only where both pass.
 */
namespace FML{
    #region using
    using System;
    using System.Windows.Forms;
    using Easychart.Finance;
    using Easychart.Finance.Win32;
    using Easychart.Finance.DataProvider;
    using Easychart.Finance.Indicator;
    #endregion

/// <summary>
/// Formula for MAGAIN
/// </summary>
    public class MAGAIN:FormulaBase {

        /// <summary>
        /// Volume threshold read by Run; the constructor registers it with default 1000 and bounds
        /// 1 and 99999999.
        /// </summary>
        public double CMPVOL;


        /// <summary>
        /// Minimum percent gain over the previous close; default 1, bounds 0 and 100.
        /// </summary>
        public double PER;
        public MAGAIN() {
                                              
AddParam("CMPVOL","1000","1","99999999","",FormulaParamType.DIGIT);
AddParam("PER","1","0","100","",FormulaParamType.DIGIT);
        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    FormulaData _CNT_ = (FormulaData)0;
    _CNT_.Name = "CNT";
    // Example: a previous close of 200 and a close of 203 give (3/200)*100 = 1.5, which meets PER
    // 1.
    _CNT_ = _CNT_ + FormulaBase.IF(((CLOSE - FormulaBase.REF(CLOSE,1)) / FormulaBase.REF(CLOSE,1)*100 >= PER),1,0);
    _CNT_.Name = "CNT";
    _CNT_ = _CNT_ + FormulaBase.IF((VOL >= CMPVOL),1,0);
    _CNT_.Name = "CNT";
    // With volume 1500 against CMPVOL 1000, the counter reaches 2 and the bar is flagged.
    FormulaData _MAGain_ =(_CNT_==2);
            return new FormulaPackage(new FormulaData[] { _MAGain_},"");
        }
        public override string LongName {
            get {
                return "Market Action Gain";
            }
        }
        public override string Description {
            get {
                return "";
            }
        }
    }
}
