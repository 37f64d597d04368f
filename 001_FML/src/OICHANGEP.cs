namespace FML{
using Easychart.Finance;
//OICHANGEP
public class OICHANGEP : FormulaBase{
    public OICHANGEP() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=ORGDATA("OI")-REF(ORGDATA("OI"),1);
        a.Name="DIFF";
        // Percent change of OI from the previous bar; 1000 to 1100 gives 10, and a drop gives a
        // negative value.
        FormulaData results=100*a/REF(ORGDATA("OI"),1);
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("OICHANGEP"); }}
    public override string Description{get { return("");}}

} // end of class
}
