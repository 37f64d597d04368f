/*
 * Builds the main chart series from STOCK and names it "M". It labels the formula with STKLABEL
 * and turns text display off for both the formula and that series. It takes no parameters.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    public class MAIN:FormulaBase
    {
        public MAIN()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;

            FormulaData A = STOCK;           
            A.Name = "M";            
            SETNAME(STKLABEL);
            // The call without an argument applies to the formula as a whole, while the later call
            // with A applies to that series only.
            SETTEXTVISIBLE(false);                       
         
            SETTEXTVISIBLE(A, false);
            return new FormulaPackage(A, "");
        }


        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "Main View";
            }
        }

        public override string Description
        {
            get
            {
                return "";
            }
        }
        #endregion

    }
}
