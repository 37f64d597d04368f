namespace FML{
using Easychart.Finance;
//ATLL
public class ATLL : FormulaBase{
    public ATLL() {
    }

    /// <summary>
    /// Returns the lowest low over the last 200000 bars, which spans the whole series whenever it
    /// holds no more than 200000 bars.
    /// </summary>
    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a= LLV(L,200000);
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=a;
        //just to return plotable parts

        
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
