using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML.Scanner
{
    /// <summary>
    /// 5-bar EMA of the close, the fast line of the practical sheet's moving-average test; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class E5 : Easychart.Finance.FormulaBase
    {
        public E5()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData E5 = FML(DP, "EMA(5)");
            E5.Name = "E5";
            return new FormulaPackage(new FormulaData[] { E5 }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// 13-bar EMA of the close, the middle line of the practical sheet's moving-average test; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class E13 : Easychart.Finance.FormulaBase
    {
        public E13()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData E13 = FML(DP, "EMA(13)");
            E13.Name = "E13";
            return new FormulaPackage(new FormulaData[] { E13 }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// 26-bar EMA of the close, the slow line of the practical sheet's moving-average test; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class E26 : Easychart.Finance.FormulaBase
    {
        public E26()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData E26 = FML(DP, "EMA(26)");
            E26.Name = "E26";
            return new FormulaPackage(new FormulaData[] { E26 }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The red %K line of Stochastic(5), as the default view draws it; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class STRED : Easychart.Finance.FormulaBase
    {
        public STRED()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData STRED = FML(DP, "Stochastic(5)[K]");
            STRED.Name = "STRED";
            return new FormulaPackage(new FormulaData[] { STRED }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The dashed %D line of Stochastic(5), as the default view draws it; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class STDASH : Easychart.Finance.FormulaBase
    {
        public STDASH()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData STDASH = FML(DP, "Stochastic(5)[D]");
            STDASH.Name = "STDASH";
            return new FormulaPackage(new FormulaData[] { STDASH }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The red line RSI(9,1) of the default view; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class RSIRED : Easychart.Finance.FormulaBase
    {
        public RSIRED()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData RSIRED = FML(DP, "RSI(9,1)[RSI]");
            RSIRED.Name = "RSIRED";
            return new FormulaPackage(new FormulaData[] { RSIRED }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The black line RSI(14,2) of the default view; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class RSIBLACK : Easychart.Finance.FormulaBase
    {
        public RSIBLACK()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData RSIBLACK = FML(DP, "RSI(14,2)[RSI]");
            RSIBLACK.Name = "RSIBLACK";
            return new FormulaPackage(new FormulaData[] { RSIBLACK }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The red MACD line of MACD(26,12,9); the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class MACDRED : Easychart.Finance.FormulaBase
    {
        public MACDRED()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData MACDRED = FML(DP, "MACD[MACD]");
            MACDRED.Name = "MACDRED";
            return new FormulaPackage(new FormulaData[] { MACDRED }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }

    /// <summary>
    /// The dashed signal line of MACD(26,12,9), the 9-bar EMA of the MACD line; the practical sheet compares the last bars of two of these lines.
    /// </summary>
    public class MACDDASH : Easychart.Finance.FormulaBase
    {
        public MACDDASH()
        { }

        public override FormulaPackage Run(IDataProvider DP)
        {
            this.DataProvider = DP;
            FormulaData MACDDASH = EMA(FML(DP, "MACD[MACD]"), 9);
            MACDDASH.Name = "MACDDASH";
            return new FormulaPackage(new FormulaData[] { MACDDASH }, "");
        }

        public override string LongName
        {
            get { return ""; }
        }

        public override string Description
        {
            get { return ""; }
        }
    }
}
