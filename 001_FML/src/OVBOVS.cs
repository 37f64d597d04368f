namespace FML{
using Easychart.Finance;
//OVBOVS
public class OVBOVS : FormulaBase{
    public OVBOVS() {
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=(CLOSE-LLV(LOW,5))/(HHV(HIGH,5)-LLV(LOW,5))*100;
        a.Name="A";
        // Codes are 0 for neither, 1 for A at 80 or above, 2 for A at 20 or below; both cannot
        // hold, so 3 never occurs.
        FormulaData results=0;
        results.Name="FINALSIGNAL";
        results+=IF(a>=80,1,0);
        results.Name="FINALSIGNAL";
        results+=IF(a<=20,2,0);
        results.Name="FINALSIGNAL";
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return(""); }}
    public override string Description{get { return("");}}

} // end of class
}
