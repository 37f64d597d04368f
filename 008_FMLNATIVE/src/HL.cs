/*
 * Draws a horizontal level. Run converts the parameter N to a FormulaData and returns it as the
 * only series, so the series holds the single value N.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    /// <summary>
    /// 水平线
    /// </summary>
    public partial class HL : FormulaBase
    {
        public HL()
        {
            // N is a Double parameter registered with the strings "0", "1" and "20000". Run reads
            // no bar data, only this value.
            AddParam("N", "0", "1", "20000", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData A = N;
            return new FormulaPackage(A, "");
        }


        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "Horizon Line";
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
