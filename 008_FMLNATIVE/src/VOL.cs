/*
 * Returns the VOL series, marked with the VOLSTICK attribute, as the only result. The formula
 * registers no parameters.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    public class VOL : FormulaBase
    {
        public VOL()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;

            // Inside class VOL this name resolves to the inherited member, not the type, because
            // it is used as a FormulaData value.
            FormulaData A = VOL;
            A.SetAttrs("VOLSTICK");
            return new FormulaPackage(A, "");
        }

        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "Volumn View";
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
