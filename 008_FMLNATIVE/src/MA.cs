/*
 * Returns one series from the inherited MA helper, applied to C with period N. N is a Double
 * parameter registered with "12", "1" and "1000", the same strings the EMA formula uses.
 */
using System;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    /// <summary>
    /// 移动平均
    /// </summary>
    public partial class MA : FormulaBase
    {
        public MA()
        {
            AddParam("N", "12", "1", "1000", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            // DataProvider is assigned before C is read on the next line.
            DataProvider = DP;
            FormulaData A = MA(C, N);
            return new FormulaPackage(A, "");
        }


        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "MA";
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
