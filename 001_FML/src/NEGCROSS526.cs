namespace FML{
using Easychart.Finance;
//NEGCROSS526
public class NEGCROSS526 : FormulaBase{
    public NEGCROSS526() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=EMA(CLOSE,5);
        a.Name="EMA5";
        FormulaData b=EMA(CLOSE,26);
        b.Name="EMA26";
        FormulaData c=0;
        c.Name="CNT";
        // CNT is 1 on every bar the 26-bar EMA is above the 5-bar EMA, not only at the cross;
        // equal values give 0.
        c+=IF(b>a,1,0);
        c.Name="CNT";
        FormulaData results=c;
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
