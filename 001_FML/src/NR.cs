/*
 * Flags narrow-range bars on volume above 100000. Three tests each add one to a counter: a
 * volatility ratio, a range contraction and an inside bar. At least two must pass.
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
/// Formula for NR
/// </summary>
    public class NR:FormulaBase {
        public NR() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Ratio of the 5-bar to the 99-bar standard deviation of log returns. Below 0.5 means recent
    // volatility is under half the longer-term level.
    FormulaData _ColA_ = FormulaBase.STD(FormulaBase.LOG(C/FormulaBase.REF(C,1)), 5) /FormulaBase.STD(FormulaBase.LOG(C/FormulaBase.REF(C,1)),99);
    _ColA_.Name="colA";
    // REF shifts the 3-bar LLV back one bar, giving the smallest range among the three previous
    // bars. Today's range must be below it.
    FormulaData _ColB_ = HIGH - LOW <  FormulaBase.REF( FormulaBase.LLV(H-L,3),1);
    _ColB_.Name="colB";
    // Both comparisons are strict, so a high equal to the previous high fails.
    FormulaData _ColC_ = HIGH < FormulaBase.REF(HIGH,1) & LOW > FormulaBase.REF(LOW,1);
    _ColC_.Name="colC";
    FormulaData _CondJJJJ_ = (FormulaData)0;
    _CondJJJJ_.Name = "Cond";
    _CondJJJJ_ = _CondJJJJ_ + FormulaBase.IF((_ColA_ < 0.5),1,0);
    _CondJJJJ_.Name = "Cond";
    _CondJJJJ_ = _CondJJJJ_ + FormulaBase.IF(_ColB_ == 1,1,0);
    _CondJJJJ_.Name = "Cond";
    _CondJJJJ_ = _CondJJJJ_ + FormulaBase.IF(_ColC_ == 1,1,0);
    _CondJJJJ_.Name = "Cond";
    // Example: a ratio of 0.4 plus an inside bar scores 2, so with volume 150000 the bar is
    // flagged.
    FormulaData _NR_ = ((_CondJJJJ_ >= 2) & VOL > 100000);
            return new FormulaPackage(new FormulaData[] { _NR_},"");
        }
        public override string LongName {
            get {
                return "Narrow Range";
            }
        }
        public override string Description {
            get {
                return "";
            }
        }
    }
}
