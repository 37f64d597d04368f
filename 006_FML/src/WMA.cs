/*
 * Computes a linearly weighted moving average of closing prices over N bars, where the oldest bar
 * in each window gets weight 1 and the newest gets weight N. The weighted sum is divided by
 * 1+2+…+N. If N exceeds the number of bars, the closes are returned unchanged.
 */
using System;
using Easychart.Finance.DataProvider;

namespace FML
{
    public class WMA : Easychart.Finance.FormulaBase
    {
        public double N;	//Parameter: N
        /// Add the parameters
        /// 
        public WMA()
        {
            //1.Define the param
            AddParam("N", "10", "1", "500", "", Easychart.Finance.FormulaParamType.DOUBLE);
        }
        /// <summary>
        /// Calculate the results
        /// </summary>
        /// <returns></returns>
        public override Easychart.Finance.FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;


            int i;
            int num = (int)(N);
            int mySum = 0;
            int period = 0;
            int j;
            int wei = 1;

            //2.Define the formula input data
            Easychart.Finance.FormulaData close = CLOSE;

            //3. Formula output data
            Easychart.Finance.FormulaData result = new Easychart.Finance.FormulaData(close.Length);
            result.Name = "";

            //4.Formula calculation process
            double k1 = 0;

            // mySum is the divisor, 1+2+…+N; for N=3 it is 6.
            for (i = 1; i <= N; i++)

                mySum += i;

            // No full window fits, so each close is copied through as is.
            if (N > (close.Length))
            {

                for (i = 0; i < close.Length; i++)
                {
                    if (Double.IsNaN(close.Data[i]))
                        result.Data[i] = Double.NaN;
                    else
                        result.Data[i] = close.Data[i];
                }
            }
            else
            {
                // The first num-1 bars lack a full window and are left as NaN.
                for (i = 0; i < (num - 1); i++)
                {
                    result.Data[i] = Double.NaN;
                }


                for (i = (num - 1); i < close.Length; i++)
                {
                    wei = 1;
                    k1 = 0;
                    // j runs from the oldest bar to the newest, so wei rises from 1 to num; closes
                    // 1,2,3 with N=3 give (1+4+9)/6≈2.33.
                    for (j = num - 1; j >= 0; j--)
                    {
                        // A NaN close adds nothing to k1, but mySum is unchanged.
                        if (!(Double.IsNaN(close.Data[i - j])))
                        {
                            k1 += close.Data[i - j] * wei;
                        }
                        wei++;
                    }
                    result.Data[i] = k1 / mySum;
                }

            }


            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { result });

        }

    }

}
