using Easychart.Finance.DataProvider;

namespace FML{
    /// <summary>
    /// Customized Formula of Indicator Writing Guide
    /// </summary>
    public class CustomSample2 : Easychart.Finance.FormulaBase
    {
        
        public double N;
        public CustomSample2()
        {
           //1.Define the param:
           AddParam("N", "0.5",  "0", "1",  "", Easychart.Finance.FormulaParamType.DOUBLE);                   
        }
        /// <summary>
        /// Calculate the results
        /// </summary>
        /// <returns></returns>
        public override Easychart.Finance.FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            //3.定义计算过程
            Easychart.Finance.FormulaData dma = DMA(CLOSE, N);
            dma.Name = "DMA";
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { dma });
        }
        ///<summary>
        ///add a discription of this formula, which could be showed in the application using this chart control
        public override string Description
        {
            get
            {
                return "Weighted moving average";
            }
        }
    }
}
