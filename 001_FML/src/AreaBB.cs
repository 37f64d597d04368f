/*
 * Draws Bollinger-style bands. MID is the N-bar moving average of the close. UPPER and LOWER sit P
 * standard deviations of the close above and below MID. FILLRGN shades the area between them. Only
 * the two bands and the shaded region are returned, so MID is used in the calculation but never
 * plotted itself.
 */
namespace FML{
using Easychart.Finance;
using System;
//Area Bollinger Bands
public class AreaBB : FormulaBase{
    public double N;
    public double P;

    public AreaBB() {
        AddParam("N","20","5","300","",FormulaParamType.Double);
        AddParam("P","2","0.1","10","",FormulaParamType.Double);
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData MID=MA(CLOSE,N);
        MID.Name="MID";
        // Example: with MID 50, STD 1.5 and P 2, UPPER is 53 and LOWER is 47.
        FormulaData UPPER=MID+P*STD(CLOSE,N);
        UPPER.Name="UPPER";
        UPPER.SetAttrs("Color#8080c0");
        FormulaData LOWER=MID-P*STD(CLOSE,N);
        LOWER.Name="LOWER";
        LOWER.SetAttrs("Color#8080c0");
        FormulaData RN=FILLRGN(1,LOWER,UPPER);
        RN.SetAttrs("Brush#200000C0");
        //===Formula end

        FormulaData[] pp=new FormulaData[3];
        pp[0]=UPPER;
        pp[1]=LOWER;
        pp[2]=RN;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Area Bollinger Bands"); }}
    public override string Description{get {
            return(
"The Bollinger Bands were introduced by John Bollinger. "
+"Its primary use is for presenting the volatility of "
+"the security in an easy to view form. The indicator "
+"consists of three bands: a simple moving average "
+"(middle), SMA plus 2 standard deviations (upper), "
+"and SMA minus 2 standard deviations (lower)."
);}}

} // end of class
}
