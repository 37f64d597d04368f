namespace FML{
using Easychart.Finance;
//MACDNEG
public class MACDNEG : FormulaBase{
    public MACDNEG() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=EMA(CLOSE,12)-EMA(CLOSE,26);
        a.Name="MACDV";
        FormulaData b=EMA(a,9);
        b.Name="MACDEMA";
        FormulaData c=0;
        c.Name="CNT";
        // Arguments are reversed from MACDPOS, so this marks the bars where the 9-bar signal EMA
        // crosses above the MACD line; CNT stays 0 or 1.
        c+=IF(LONGCROSS(b,a,1),1,0);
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
