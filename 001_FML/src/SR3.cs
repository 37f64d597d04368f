/*
 * Computes a pivot P as the average of high, low and close, then stacks five resistance levels
 * above it and five support levels below it. R1 and S1 use the previous bar's low and high through
 * REF(...,1). Each higher level is built from the levels before it, so the steps must run in this
 * order. All ten levels are returned, alternating R and S.
 */
namespace FML{
using Easychart.Finance;
//Support & Resistance 2
public class SR3 : FormulaBase{
    public SR3() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData P=(H+L+C)/3;
        P.Name="P";
        FormulaData YL=REF(L,1);
        YL.Name="YL";
        FormulaData YH=REF(H,1);
        YH.Name="YH";
        FormulaData R1=2*P-YL;
        R1.Name="R1";
        FormulaData S1=2*P-YH;
        S1.Name="S1";
        // Example: with P 100, YL 95 and YH 105, R1 is 105, S1 is 95, R2 is 110, S2 is 90, R3 is
        // 115 and S3 is 85.
        FormulaData R2=P-S1+R1;
        R2.Name="R2";
        FormulaData S2=P-(R1-S1);
        S2.Name="S2";
        FormulaData R3=P+R2-S1;
        R3.Name="R3";
        FormulaData S3=P-R2+S1;
        S3.Name="S3";
        FormulaData R4=P+R3-S1;
        R4.Name="R4";
        FormulaData S4=P-R3+S1;
        S4.Name="S4";
        FormulaData R5=P+R4-S1;
        R5.Name="R5";
        FormulaData S5=P-R4+S1;
        S5.Name="S5";
        //===Formula end

        FormulaData[] pp=new FormulaData[10];
        pp[0]=R1;
        pp[1]=S1;
        pp[2]=R2;
        pp[3]=S2;
        pp[4]=R3;
        pp[5]=S3;
        pp[6]=R4;
        pp[7]=S4;
        pp[8]=R5;
        pp[9]=S5;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Support & Resistance 2"); }}
    public override string Description{get { return("");}}

} // end of class
}
