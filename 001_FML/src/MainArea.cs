namespace FML{
using Easychart.Finance;
using System;
//Main Area View
public class MainArea : FormulaBase{
    public double N;

    public MainArea() {
        AddParam("N","100","1","100000","",FormulaParamType.Double);
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData C0=C;
        C0.Name="MAIN";
        C0.SetAttrs("HighQuality");
        FormulaData R1=FILLAREA(C0);
        R1.SetAttrs("Brush#20808000");
        SETTEXTVISIBLE(C0,false);
        SETTEXTVISIBLE(false);
        //===Formula end

        FormulaData[] pp=new FormulaData[2];
        pp[0]=C0;
        pp[1]=R1;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Main Area View"); }}
    public override string Description{get { return("");}}

} // end of class
}
