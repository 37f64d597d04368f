namespace FML{
using Easychart.Finance;
//Support & Resistance on AxisY
public class SRAxisY : FormulaBase{
    public SRAxisY() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData M=(H+L+C)/3;
        M.Name="M";
        FormulaData A=H-L;
        A.Name="A";
        // Levels sit one bar range from the typical price; H 12, L 8, C 10 gives RR 14 and SS 6.
        FormulaData RR=M+A;
        RR.Name="RR";
        FormulaData SS=M-A;
        SS.Name="SS";
        // Variable S draws RR under the name R, and R draws SS under the name S; the text labels
        // follow the same pairing.
        FormulaData S=DRAWAXISY(RR,-10,12);
        S.Name="R";
        S.SetAttrs("Width2,Color#A0FF0000,AxisMargin12");
        FormulaData R=DRAWAXISY(SS,-10,12);
        R.Name="S";
        R.SetAttrs("Width2,Color#A0004000");
        FormulaData T1=DRAWTEXTAXISY(RR,"R",1);
        T1.SetAttrs("Color#FF0000,VCenter");
        FormulaData T2=DRAWTEXTAXISY(SS,"S",1);
        T2.SetAttrs("Color#004000,VCenter");
        SETNAME("SR");
        //===Formula end

        FormulaData[] pp=new FormulaData[4];
        pp[0]=S;
        pp[1]=R;
        pp[2]=T1;
        pp[3]=T2;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Support & Resistance on AxisY"); }}
    public override string Description{get { return("");}}

} // end of class
}
