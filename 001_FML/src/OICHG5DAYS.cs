namespace FML{
using Easychart.Finance;
//OICHG5DAYS
public class OICHG5DAYS : FormulaBase{
    public OICHG5DAYS() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=(REF(ORGDATA("OI"),1)+REF(ORGDATA("OI"),2)+REF(ORGDATA("OI"),3)+REF(ORGDATA("OI"),4)+REF(ORGDATA("OI"),5))/5;
        a.Name="OIAVG";
        // Raises the prior five-bar average, which leaves out the current bar, by 70%: average
        // 1000 gives 1700, so current OI 1800 signals.
        a+=a*0.7;
        a.Name="OIAVG";
        FormulaData results=(ORGDATA("OI")>a);
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
