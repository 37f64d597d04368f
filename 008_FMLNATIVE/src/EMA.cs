/*
 * Computes EMA of C over period N and returns it as the package's only series. N is a Double
 * parameter registered with "12", "1" and "1000" and described as "Native Period".
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.NATIVE {
    /// <summary>
    /// 指数平滑移动平均
    /// </summary>
    public partial class EMA:FormulaBase {
        public EMA() {
            AddParam("N", "12", "1", "1000","Native Period",FormulaParamType.Double);            
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) {
            DataProvider = DP;
            FormulaData A=EMA(C,N);
            // The second FormulaPackage argument is an empty string here, as in every other
            // formula in this set.
            return new FormulaPackage(A,"");
        }

        #region IFormula 成员

        public override string LongName {
            get {
                return "EMA";
            }
        }

        public override string Description {
            get {
                return "";
            }
        }

        #endregion
    }
}
