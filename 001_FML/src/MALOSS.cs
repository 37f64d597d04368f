/*
 * Flags bars with a strong down move on enough volume. A percent-drop test and a volume test each
 * add one to a counter, and the output is true only where the counter is 2. It mirrors MAGAIN, but
 * with a lower default volume threshold of 100.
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
/// Formula for MALOSS
/// </summary>
    public class MALOSS:FormulaBase {

        public double CMPVOL;


        public double PER;
        public MALOSS() {
                                              
AddParam("CMPVOL","100","1","99999999","",FormulaParamType.DIGIT);
AddParam("PER","1","0","100","",FormulaParamType.DIGIT);
        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    FormulaData _CNT_ = (FormulaData)0;
    _CNT_.Name = "CNT";
    // The drop is compared with -PER, so PER stays positive. Example: a close of 198 after 200 is
    // -1, which meets PER 1.
    _CNT_ = _CNT_ + FormulaBase.IF(((CLOSE - FormulaBase.REF(CLOSE,1)) / FormulaBase.REF(CLOSE,1)*100 <= -PER),1,0);
    _CNT_.Name = "CNT";
    // Volume must be at least CMPVOL; volume equal to the threshold still counts.
    _CNT_ = _CNT_ + FormulaBase.IF((VOL >= CMPVOL),1,0);
    _CNT_.Name = "CNT";
    FormulaData _MALoss_ =(_CNT_==2);
            return new FormulaPackage(new FormulaData[] { _MALoss_},"");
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
