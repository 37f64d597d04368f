namespace FML{
using Easychart.Finance;
//Support & Resistance
public class SR : FormulaBase{
    public SR() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData M=(H+L+C)/3;
        M.Name="M";
        // The bracket reduces to H-L, so S is M+(H-L) and R is M-(H-L); H 12, L 8, C 10 gives M
        // 10, S 14, R 6.
        FormulaData S=M+(-L+2*M-(-H+2*M));
        S.Name="S";
        S.SetAttrs("Color#80c080");
        FormulaData R=M-(-L+2*M-(-H+2*M));
        R.Name="R";
        R.SetAttrs("Color#80c080");
        // Condition 1 fills between S and R on every bar.
        FormulaData RN=FILLRGN(1,S,R);
        RN.SetAttrs("Brush#2000C000");
        //===Formula end

        FormulaData[] pp=new FormulaData[3];
        pp[0]=S;
        pp[1]=R;
        pp[2]=RN;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Support & Resistance"); }}
    public override string Description{get { return("");}}

} // end of class
}
