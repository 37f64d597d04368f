/*
 * Charts the "C" series of another stock, picked by the StockName string parameter, as one line.
 * SETNAME labels the formula with that stock name, and the " FirstDataOfView" attribute is set on
 * the series.
 */
using System;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE
{
    /// <summary>
    /// 对比股票
    /// </summary>
    public partial class COMPARESTOCK : FormulaBase
    {
        public COMPARESTOCK()
        {
            STOCKNAME = "";
            AddParam("StockName", "0", "0", "0", "", FormulaParamType.String);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            // The stock is named by the StockName parameter, and "C" picks which of that stock's
            // series is drawn.
            FormulaData A = FML(STOCKNAME, "C");
            A.SetAttrs(" FirstDataOfView");
            SETNAME(STOCKNAME);
            return new FormulaPackage(A, "");
        }

        #region IFormula 成员

        public override string LongName
        {
            get
            {
                return "Compare Stock";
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
