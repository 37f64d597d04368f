namespace FML{
using Easychart.Finance;
using System;
//Oversold stocks
public class Oversold : FormulaBase{
    public double N;
    public double PER;

    public Oversold() {
        // Defaults 20 and 5, each limited to 1 through 100.
        AddParam("N","20","1","100","",FormulaParamType.Double);
        AddParam("Per","5","1","100","",FormulaParamType.Double);
    }

    public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
        DataProvider=DP;//it is better to do always, so that we can get meta-data

        //===Formula start
        FormulaData a=(CLOSE-LLV(LOW,PER))/(HHV(HIGH,PER)-LLV(LOW,PER))*100;
        // A is where the close sits in the PER-bar high-low range, from 0 to 100; low 10, high 20,
        // close 12 gives 20.
        a.Name="A";
        // True on bars where A is at or below N.
        FormulaData results=a<=N;
        //===Formula end

        FormulaData[] pp=new FormulaData[1];
        pp[0]=results;
        return new FormulaPackage(pp,"");
    }
    
    public override string LongName{get { return("Oversold stocks"); }}
    public override string Description{get { return("");}}

} // end of class
}
