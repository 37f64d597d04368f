namespace FML{
using Easychart.Finance;
using System;
//Slow Stochastic
public class SlowSTO : FormulaBase{
    public double N;
    public double M1;
    public double M2;

    public SlowSTO() {
        // Defaults are 14, 3 and 9 bars.
        AddParam("N","14","1","100","",FormulaParamType.Double);
        AddParam("M1","3","1","50","",FormulaParamType.Double);
        AddParam("M2","9","1","50","",FormulaParamType.Double);
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData A=(C-LLV(L,N))/(HHV(H,N)-LLV(L,N))*100;
        A.Name="A";
        // K smooths the raw stochastic over M1 bars, and D then smooths K over M2 bars.
        FormulaData K=MA(A,M1);
        K.Name="K";
        K.SetAttrs("ColorDarkGreen,Width2,HighQuality");
        FormulaData D=MA(K,M2);
        D.Name="D";
        // Redraws K in red only where K is at or above D, on top of the dark green full K line.
        FormulaData R1=PARTLINE(K>=D,K);
        R1.SetAttrs("ColorRed,Width2,HighQuality");
        //===Formula end

        FormulaData[] pp=new FormulaData[3];
        pp[0]=K;
        pp[1]=D;
        pp[2]=R1;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Slow Stochastic"); }}
    public override string Description{get { return("");}}

} // end of class
}
