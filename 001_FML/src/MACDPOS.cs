namespace FML{
using Easychart.Finance;
//MACDPOS
public class MACDPOS : FormulaBase{
    public MACDPOS() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=EMA(CLOSE,12)-EMA(CLOSE,26);
        a.Name="MACDV";
        FormulaData b=EMA(a,9);
        b.Name="MACDEMA";
        // CNT gets a single addition, so it is 0 or 1 and results marks the bars where the MACD
        // line crosses above its 9-bar EMA signal.
        FormulaData c=0;
        c.Name="CNT";
        c+=IF(LONGCROSS(a,b,1),1,0);
        c.Name="CNT";
        FormulaData results=c==1;
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
