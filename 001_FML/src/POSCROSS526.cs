namespace FML{
using Easychart.Finance;
//POSCROSS5,2,6
public class POSCROSS526 : FormulaBase{
    public POSCROSS526() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=EMA(CLOSE,5);
        a.Name="EMA5";
        FormulaData b=EMA(CLOSE,26);
        b.Name="EMA26";
        // A state, not a crossing event: true on every bar where the 5-bar EMA stays above the
        // 26-bar EMA.
        FormulaData results=a>b;
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
