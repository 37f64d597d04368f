namespace FML{
using Easychart.Finance;
//NEGCROSS
public class NEGCROSS : FormulaBase{
    public NEGCROSS() {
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
        // Arguments are reversed, so this marks the bars where the 13-bar EMA crosses above the
        // 5-bar EMA; CNT stays 0 or 1.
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
