namespace FML{
using Easychart.Finance;
//POSCROSS
public class POSCROSS : FormulaBase{
    public POSCROSS() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=EMA(CLOSE,5);
        a.Name="EMA5";
        FormulaData b=EMA(CLOSE,13);
        b.Name="EMA13";
        FormulaData c=0;
        c.Name="CNT";
        // CNT is only 0 or 1, so results marks exactly the bars where the 5-bar EMA crosses above
        // the 13-bar EMA.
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
