/*
 * Yields a placeholder formula that holds only double.NaN. Run names that series "A", titles the
 * formula with the MSG parameter, whose default is "Errors", and hides the series' text.
 */
using System;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    public partial class ERROR : FormulaBase
    {
        public ERROR()
        {
            MSG = "";
            AddParam("MSG", "Errors", "0", "0", "", FormulaParamType.String);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData A = double.NaN;
            A.Name = "A";
            // MSG is set empty in the constructor, then registered with the default "Errors", and
            // its value becomes the name given to SETNAME.
            SETNAME(MSG);
            SETTEXTVISIBLE(A, false);
            return new FormulaPackage(A, "");
        }


        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "ERROR";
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
