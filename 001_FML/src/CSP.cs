/*
 * Labels candlestick patterns as chart text. A doji score tests each bar against a band of 0.4%
 * around the mean of its open and close. Two engulfing scores compare the bar with the one before
 * it. Bullish and bearish engulfing need opposite colours on the previous bar, and both are
 * blocked on doji bars, so each bar gets at most one label.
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
/// Formula for CSP
/// </summary>
    public class CSP:FormulaBase {
        public CSP() {

        }


        public override FormulaPackage Run(IDataProvider DP) {
            this.DataProvider=DP;
            
    // Band example: open 99.9 and close 100.1 give a mid of 100, an upper edge of 100.4 and a
    // lower edge of 99.6.
    FormulaData _MIDPOINT_ =(FormulaData)((OPEN + CLOSE)/2);
    _MIDPOINT_.Name = "MIDPOINT";
    FormulaData _MIDPOINTPONEPER_ =(FormulaData)(_MIDPOINT_ + _MIDPOINT_*0.004);
    _MIDPOINTPONEPER_.Name = "MIDPOINTP_ONEPER";
    FormulaData _MIDPOINTMONEPER_ =(FormulaData)(_MIDPOINT_ - _MIDPOINT_*0.004);
    _MIDPOINTMONEPER_.Name = "MIDPOINTM_ONEPER";
    FormulaData _DOJI_ = (FormulaData)0;
    _DOJI_.Name = "DOJI";
    // Six tests add to the score. The two open tests exclude each other, as do the two close
    // tests, so the score runs from 0 to 4.
    _DOJI_ = _DOJI_ + FormulaBase.IF((HIGH > _MIDPOINTPONEPER_),1,0);
    _DOJI_.Name = "DOJI";
    _DOJI_ = _DOJI_ + FormulaBase.IF((LOW < _MIDPOINTMONEPER_),1,0);
    _DOJI_.Name = "DOJI";
    // Both open tests are strict at the mid, so an open exactly at the mid adds nothing; the close
    // tests behave the same way.
    _DOJI_ = _DOJI_ + FormulaBase.IF(OPEN < _MIDPOINT_ & OPEN >= _MIDPOINTMONEPER_,1,0);
    _DOJI_.Name = "DOJI";
    _DOJI_ = _DOJI_ + FormulaBase.IF(CLOSE > _MIDPOINT_ & CLOSE <= _MIDPOINTPONEPER_,1,0);
    _DOJI_.Name = "DOJI";
    _DOJI_ = _DOJI_ + FormulaBase.IF(OPEN > _MIDPOINT_ & OPEN <= _MIDPOINTPONEPER_,1,0);
    _DOJI_.Name = "DOJI";
    _DOJI_ = _DOJI_ + FormulaBase.IF(CLOSE < _MIDPOINT_ & CLOSE >= _MIDPOINTMONEPER_,1,0);
    _DOJI_.Name = "DOJI";
    // A doji needs at least 3 points, and neither the open nor the close may sit at the high or
    // the low. With high 101 and low 99, the example bar scores 4 and is a doji.
    FormulaData _DOJISIGNAL_ =(FormulaData)FormulaBase.IF((_DOJI_ > 2 & OPEN != HIGH & OPEN != LOW & CLOSE != HIGH & CLOSE != LOW),1,0);
    _DOJISIGNAL_.Name = "DOJISIGNAL";
    // Labels sit 1% beyond the bar: a low of 99 puts a bullish label at 98.01, and a high of 101
    // puts bearish or doji labels at 102.01.
    FormulaData _LOWONEPER_ = (FormulaData)(LOW - LOW*0.01);
    _LOWONEPER_.Name = "LOWONEPER";
    FormulaData _HIGHONEPER_ = (FormulaData)(HIGH + HIGH*0.01);
    _HIGHONEPER_.Name = "HIGHONEPER";
    FormulaData _BULLISHENGULF_ = (FormulaData)0;
    _BULLISHENGULF_.Name = "BULLISHENGULF";
    // Bullish score: the previous bar closed below its open, this bar opens below that close, and
    // it closes above that open. All three are needed for the score to reach 3.
    _BULLISHENGULF_ = _BULLISHENGULF_ + FormulaBase.IF((FormulaBase.REF(CLOSE, 1) < FormulaBase.REF(OPEN,1)),1,0);
    _BULLISHENGULF_.Name = "BULLISHENGULF";
    _BULLISHENGULF_ = _BULLISHENGULF_ + FormulaBase.IF((OPEN < FormulaBase.REF(CLOSE, 1)),1,0);
    _BULLISHENGULF_.Name = "BULLISHENGULF";
    _BULLISHENGULF_ = _BULLISHENGULF_ + FormulaBase.IF((CLOSE > FormulaBase.REF(OPEN, 1)),1,0);
    _BULLISHENGULF_.Name = "BULLISHENGULF";
    // This label is skipped on doji bars, so a doji never also gets an engulfing label.
    FormulaData _BullishEngulfingTEXT_ = DRAWTEXT((_BULLISHENGULF_ == 3 & _DOJISIGNAL_ == 0), _LOWONEPER_ , "Bullish Engulf" ) ;
    _BullishEngulfingTEXT_.SetAttrs("VALIGN2,SAMECOLOR"); 
    FormulaData _BEARISHENGULF_ = (FormulaData)0;
    _BEARISHENGULF_.Name = "BEARISHENGULF";
    _BEARISHENGULF_ = _BEARISHENGULF_ + FormulaBase.IF((FormulaBase.REF(CLOSE, 1) > FormulaBase.REF(OPEN,1)),1,0);
    _BEARISHENGULF_.Name = "BEARISHENGULF";
    _BEARISHENGULF_ = _BEARISHENGULF_ + FormulaBase.IF((OPEN > FormulaBase.REF(CLOSE, 1)),1,0);
    _BEARISHENGULF_.Name = "BEARISHENGULF";
    _BEARISHENGULF_ = _BEARISHENGULF_ + FormulaBase.IF((CLOSE < FormulaBase.REF(OPEN, 1)),1,0);
    _BEARISHENGULF_.Name = "BEARISHENGULF";
    FormulaData _BEARINGENGULFINGTEXT_ = DRAWTEXT((_BEARISHENGULF_ == 3 & _DOJISIGNAL_ == 0), _HIGHONEPER_ , "Bearigh Engulf" ) ;
    _BEARINGENGULFINGTEXT_.SetAttrs("VALIGN2,SAMECOLOR"); 
    // This label shares the spot above the high with the bearish label; the doji exclusion keeps
    // the two off the same bar.
    FormulaData _Doji_ = DRAWTEXT((_DOJISIGNAL_ == 1), _HIGHONEPER_ , "Doji" ) ;
    _Doji_.SetAttrs("VALIGN2,SAMECOLOR"); 
            return new FormulaPackage(new FormulaData[] { _BullishEngulfingTEXT_,_BEARINGENGULFINGTEXT_,_Doji_},"");
        }
        public override string LongName {
            get {
                return "Candle Stick Pattern";
            }
        }
        public override string Description {
            get {
                return "";
            }
        }
    }
}
