/*
 * Eight indicator classes derive from FormulaBase, and each one builds chart series from the data
 * of the IDataProvider passed to Run. Run first stores the provider in DataProvider and only then
 * builds series, so the price and volume fields and the helper calls read the same data. Some
 * classes reuse other formulas by name through FML, such as "EMA(5)", "RSI(9)[RSI]", "MACD[MACD]"
 * and "xOpen". Numeric parameters are registered with AddParam in the constructor and read from
 * public double fields of the same name. Each Run returns its visible series, in order, inside a
 * FormulaPackage.
 */
using System;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
    /// <summary>
    /// PT513
    /// </summary>
    public class PT513 : FormulaBase
    {
        public PT513()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            // The buy icons are placed at the bar low and the sell icons at the bar high, and the
            // two sell lines swap the arguments of the buy lines.
            FormulaData B = DRAWICON(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(13)"), 1), L, "up.gif");
            B.SetAttrs("Bottom");
            FormulaData B0 = DRAWICON(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(26)"), 1), L, "up.gif");
            B0.SetAttrs("Bottom");
            FormulaData S = DRAWICON(LONGCROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(5)"), 1), H, "dn.gif");
            S.SetAttrs("Top");
            FormulaData S0 = DRAWICON(LONGCROSS(FML(DP, "EMA(26)"), FML(DP, "EMA(5)"), 1), H, "dn.gif");
            S0.SetAttrs("Top");
            return new FormulaPackage(new FormulaData[] { B, B0, S, S0 }, "");
        }

        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// HA
    /// </summary>
    public class HA : FormulaBase
    {
        public HA()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            // HaClose is the mean of the four prices, so O=10, H=12, L=9, C=11 gives 42/4 = 10.5.
            FormulaData HaClose = (O + H + L + C) / 4;
            HaClose.Name = "HaClose";
            // HaOpen is not computed here; it comes from the separately defined formula named
            // "xOpen".
            FormulaData HaOpen = FML(DP, "xOpen");
            HaOpen.Name = "HaOpen";
            FormulaData HaHigh;
            // HaHigh and HaLow widen the real high and low so that the drawn body between HaOpen
            // and HaClose always lies inside them.
            HaHigh = MAX(HIGH, HaOpen, HaClose);
            HaHigh.Name = "HaHigh";
            FormulaData HaLow;
            HaLow = MIN(LOW, HaOpen, HaClose);
            HaLow.Name = "HaLow";
            FormulaData HA;
            // Only the combined series built by GETSTOCK is returned; the four parts serve only as
            // its inputs.
            HA = GETSTOCK(HaOpen, HaClose, HaHigh, HaLow);
            // These renames run after GETSTOCK has already used HaLow and HaClose.
            SETNAME(HaLow, "L");
            SETNAME(HaClose, "C");
            return new FormulaPackage(new FormulaData[] { HA }, "");
        }

        public override string LongName { get { return ""; } }
        public override string Description { get { return "HaOpen:=\"xOpen\";\nHA:HaOpen,Color#80c080;\n@SetName(HaLow,'L');\n@SetName(HaClose,'C');\n@SETTEXTVISIBLE(false);\nonce we draw a candlestick the ohlc of the stock are displayed in the title. to disable that, we use SETTEXTVISIBLE\n"; } }
    }



    /// <summary>
    /// MAVol
    /// </summary>
    public class MAVol : FormulaBase
    {
        /// <summary>
        /// MAVol
        /// </summary>
        /// <param name="N">5</param>
        public double N;
        public MAVol()
        {
            // The arguments read as name, default, minimum and maximum, so N defaults to 5 and
            // ranges from 1 to 500.
            AddParam("N", "5", "1", "500", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MAVol = MA(VOL, N);
            return new FormulaPackage(new FormulaData[] { MAVol }, "");
        }

        public override string LongName { get { return "Moving Average of Volume"; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// PT
    /// </summary>
    public class PT : FormulaBase
    {
        public PT()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData A;
            // A places the close within the 5-bar range, e.g. close 12, lowest low 10 and highest
            // high 15 give (2/5)*100 = 40.
            A = (CLOSE - LLV(LOW, 5)) / (HHV(HIGH, 5) - LLV(LOW, 5)) * 100;
            A.Name = "A";
            FormulaData K;
            K = MA(A, 3);
            K.Name = "K";
            FormulaData D;
            D = MA(K, 3);
            D.Name = "D";
            FormulaData DIFF;
            // DIFF subtracts the 12-bar EMA from the 26-bar EMA, and DEA smooths DIFF over 9 bars.
            DIFF = EMA(CLOSE, 26) - EMA(CLOSE, 12);
            DIFF.Name = "DIFF";
            FormulaData DEA;
            DEA = EMA(DIFF, 9);
            DEA.Name = "DEA";
            FormulaData B;
            FormulaData S;
            // B and S start at zero on every bar, and each later IF adds 0 or 1, so each counts
            // agreeing signals: seven tests for B and seven for S, for a range of 0 to 7.
            B = 0;
            B.Name = "B";
            S = 0;
            S.Name = "S";
            B += IF(ISUP, 1, 0);
            B.Name = "B";
            S += IF(ISDOWN, 1, 0);
            S.Name = "S";
            // When the 2-bar average spans the current and previous bar, a previous volume of 100
            // means the current volume must be at least 300, since v >= 1.5*(100+v)/2 gives v >=
            // 300.
            B += IF(ISUP & VOL >= MA(VOL, 2) * 1.5, 1, 0);
            B.Name = "B";
            S += IF(ISDOWN & VOL >= MA(VOL, 2) * 1.5, 1, 0);
            S.Name = "S";
            // Every EMA and RSI cross is tested in both argument orders, once for B and once for
            // S.
            B += IF(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(13)"), 3), 1, 0);
            B.Name = "B";
            B += IF(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(26)"), 3), 1, 0);
            B.Name = "B";
            S += IF(LONGCROSS(FML(DP, "EMA(13)"), FML(DP, "EMA(5)"), 3), 1, 0);
            S.Name = "S";
            S += IF(LONGCROSS(FML(DP, "EMA(26)"), FML(DP, "EMA(5)"), 3), 1, 0);
            S.Name = "S";
            B += IF(LONGCROSS(K, D, 3), 1, 0);
            B.Name = "B";
            S += IF(LONGCROSS(D, K, 3), 1, 0);
            S.Name = "S";
            B += IF(LONGCROSS(FML(DP, "RSI(9)[RSI]"), FML(DP, "RSI(14)[RSI]"), 3), 1, 0);
            B.Name = "B";
            S += IF(LONGCROSS(FML(DP, "RSI(14)[RSI]"), FML(DP, "RSI(9)[RSI]"), 3), 1, 0);
            S.Name = "S";
            // The MACD tests use a window of 5 instead of the 3 used by the other crosses, and
            // they also need the sign of the MACD value.
            B += IF(FML(DP, "MACD[MACD]") > 0 & LONGCROSS(DEA, DIFF, 5), 1, 0);
            B.Name = "B";
            S += IF(FML(DP, "MACD[MACD]") < 0 & LONGCROSS(DIFF, DEA, 5), 1, 0);
            S.Name = "S";
            FormulaData BDEC;
            FormulaData SDEC;
            // A decision needs one side with signals and the other side with none, e.g. B=2 and
            // S=0 give BDEC=1, while B=2 and S=1 give 0 on both sides.
            BDEC = IF(B > 0 & S == 0, 1, 0);
            BDEC.Name = "BDEC";
            SDEC = IF(B == 0 & S > 0, 1, 0);
            SDEC.Name = "SDEC";
            // The ISLASTDAY mask clears both decisions on every earlier bar, so at most one icon
            // of each kind is drawn.
            BDEC = IF(ISLASTDAY, BDEC, 0);
            BDEC.Name = "BDEC";
            SDEC = IF(ISLASTDAY, SDEC, 0);
            SDEC.Name = "SDEC";
            FormulaData b_Icon;
            FormulaData s_Icon;
            // Both icons sit at the close price.
            b_Icon = DRAWICON(BDEC == 1, CLOSE, "01.gif");
            s_Icon = DRAWICON(SDEC == 1, CLOSE, "02.gif");
            FormulaData __B = B;
            FormulaData __S = S;
            // The raw counts B and S are returned after the icons, so their per-bar values are
            // also part of the output.
            return new FormulaPackage(new FormulaData[] { b_Icon, s_Icon, __B, __S }, "");
        }

        public override string LongName { get { return "BriveRel Method"; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// HV
    /// </summary>
    public class HV : FormulaBase
    {
        /// <summary>
        /// HV
        /// </summary>
        /// <param name="N">10</param>
        public double N;
        public HV()
        {
            AddParam("N", "10", "1", "500", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData HV;
            // The log return of the close is measured against REF(C, -1), its N-bar standard
            // deviation is scaled by SQRT(365) (about 19.105) and by 100, so a deviation of 0.01
            // yields about 19.1.
            HV = STD(LOG(C / REF(C, -1)), N) * SQRT(365) * 100;
            HV.Name = "HV";
            return new FormulaPackage(new FormulaData[] { HV }, "");
        }

        public override string LongName { get { return "Historical Volatility"; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// MACDHIST
    /// </summary>
    public class MACDHIST : FormulaBase
    {
        /// <summary>
        /// MACD(LONG,SHORT,M)=EMA(CLOSE,SHORT)-EMA(CLOSE,LONG)-EMA(EMA(CLOSE,SHORT)-EMA(CLOSE,LONG),M);
        /// MACD HIST MACD MACD柱状线
        /// </summary>
        /// <param name="LONG">26</param>
        /// <param name="SHORT">12</param>
        /// <param name="M">9</param>
        public double LONG;
        public double SHORT;
        public double M;
        public MACDHIST()
        {
            // The ranges of LONG (20 to 200) and SHORT (5 to 100) overlap, so SHORT can be set
            // above LONG, and that reverses the sign of the histogram.
            AddParam("LONG", "26", "20", "200", "", FormulaParamType.Double);
            AddParam("SHORT", "12", "5", "100", "", FormulaParamType.Double);
            AddParam("M", "9", "2", "60", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MACDHIST;
            // The histogram is the gap between the line EMA(SHORT) minus EMA(LONG) and its own
            // M-bar EMA; with the defaults that is the 12/26 line less its 9-bar EMA.
            MACDHIST = EMA(C, SHORT) - EMA(C, LONG) - EMA(EMA(C, SHORT) - EMA(C, LONG), M);
            MACDHIST.Name = "MACDHIST";
            FormulaData _10;
            _10 = 0;
            // _10 is a constant zero series returned next to the histogram, with display
            // attributes set on it.
            _10.SetAttrs("HighSpeed,ColorBlue");
            FormulaData _11;
            _11 = STICKLINE(MACDHIST, MACDHIST, 0);
            return new FormulaPackage(new FormulaData[] { MACDHIST, _10, _11 }, "");
        }

        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// TEST
    /// </summary>
    public class TEST : FormulaBase
    {
        public TEST()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LONG;
            // The OI data is compared with a fixed level of 100000; LONG and SHORT mark the
            // crossings, and LONGP and SHORTP hold the state on each bar.
            LONG = CROSS(ORGDATA("OI"), 100000);
            LONG.Name = "LONG";
            FormulaData LONGP;
            // A bar where OI equals exactly 100000 has both LONGP and SHORTP false, so neither
            // coloured stock series draws on it.
            LONGP = ORGDATA("OI") > 100000;
            LONGP.Name = "LONGP";
            FormulaData SHORT;
            SHORT = CROSS(100000, ORGDATA("OI"));
            SHORT.Name = "SHORT";
            FormulaData SHORTP;
            SHORTP = ORGDATA("OI") < 100000;
            SHORTP.Name = "SHORTP";
            FormulaData st_pos;
            // NaN blanks the stock on bars outside each state, so the green and red series split
            // the chart between them.
            st_pos = IF(LONGP == 1, STOCK, double.NaN);
            st_pos.SetAttrs("MONOSTOCK,BRUSHGREEN,COLORGREEN");
            FormulaData st_neg;
            st_neg = IF(SHORTP == 1, STOCK, double.NaN);
            st_neg.SetAttrs("MONOSTOCK,BRUSHRED,COLORRED");
            SETNAME("[st]");
            SETVALUETEXTMODE("None");
            FormulaData LowOneper;
            // The icons sit 1% beyond the bar, e.g. a low of 50 places the long icon at 49.5 and a
            // high of 80 places the short icon at 80.8.
            LowOneper = LOW - LOW * 0.01;
            LowOneper.Name = "LOWONEPER";
            FormulaData HighOneper;
            HighOneper = HIGH + HIGH * 0.01;
            HighOneper.Name = "HIGHONEPER";
            FormulaData A_1;
            FormulaData A_2;
            A_1 = DRAWICON(LONG == 1, LowOneper, "01.gif");
            A_2 = DRAWICON(SHORT == 1, HighOneper, "02.gif");
            return new FormulaPackage(new FormulaData[] { st_pos, st_neg, A_1, A_2 }, "");
        }

        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }



    /// <summary>
    /// VolumeGainLoss
    /// </summary>
    public class VolumeGainLoss : FormulaBase
    {
        /// <summary>
        /// gainvol:=MA(v, N);
        /// </summary>
        /// <param name="N">300</param>
        public double N;
        public VolumeGainLoss()
        {
            // N defaults to 300 bars and is capped at 500, so gainvol is a long moving average of
            // volume.
            AddParam("N", "300", "1", "500", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData gainvol;
            gainvol = MA(V, N);
            return new FormulaPackage(new FormulaData[] { gainvol }, "");
        }

        public override string LongName { get { return ""; } }
        public override string Description { get { return ""; } }
    }

}
