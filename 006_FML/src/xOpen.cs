using Easychart.Finance.DataProvider;

namespace FML{
    /// <summary>
    /// Customized Formula of Indicator Writing Guide
    /// </summary>
    public class xOpen : Easychart.Finance.FormulaBase
    {
        public xOpen()
        {
        }
        /// <summary>
        /// Calculate the results
        /// </summary>
        /// <returns></returns>
        public override Easychart.Finance.FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            int i;

            //3. Formula output data
            Easychart.Finance.FormulaData XOpen = new Easychart.Finance.FormulaData(CLOSE.Length);
            XOpen.Name = "";

            //4.Formula calculation process
            double xClose;
            for (i = 0; i < CLOSE.Length; i++)
            {
                // There is no previous bar to average, so the series is seeded with the midpoint
                // of the first bar's open and close.
                if (i == 0)
                    XOpen.Data[i] = (OPEN.Data[i] + CLOSE.Data[i]) / 2;
                else
                {
                    // The average price is the mean of the prior bar's open, high, low and close.
                    xClose = (OPEN.Data[i - 1] + HIGH.Data[i - 1] + LOW.Data[i - 1] + CLOSE.Data[i - 1]) / 4;
                    // Each value is the mean of the previous smoothed open and the previous bar's
                    // average price. With a prior value of 10 and an average of 12, the result is
                    // 11.
                    XOpen.Data[i] = (XOpen.Data[i - 1] + xClose) / 2;
                }

            }

            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { XOpen });
        }
    }        
}
