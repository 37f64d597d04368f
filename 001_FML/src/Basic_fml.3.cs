using System;
using Easychart.Finance;
using Easychart.Finance.DataProvider;

namespace FML
{
    /// <summary>
    /// ADX: Welles Wilder's Average Directional Index with its +DI and -DI lines, smoothed over N bars.
    /// </summary>
    public class ADX : FormulaBase
    {
        public double N;
        public ADX()
        {
            AddParam("N", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LC = REF(CLOSE, 1);
            FormulaData TR = MAX(HIGH - LOW, ABS(HIGH - LC), ABS(LOW - LC));
            FormulaData HD = HIGH - REF(HIGH, 1);
            FormulaData LD = REF(LOW, 1) - LOW;
            FormulaData DMP = IF(HD > 0 & HD > LD, HD, 0);
            FormulaData DMM = IF(LD > 0 & LD > HD, LD, 0);
            FormulaData STR = SMA(TR, N, 1);
            FormulaData PDI = SMA(DMP, N, 1) / STR * 100;
            PDI.Name = "+DI";
            FormulaData MDI = SMA(DMM, N, 1) / STR * 100;
            MDI.Name = "-DI";
            FormulaData ADX = SMA(ABS(PDI - MDI) / (PDI + MDI) * 100, N, 1);
            ADX.Name = "ADX";
            ADX.SetAttrs("Width2");
            return new FormulaPackage(new FormulaData[] { ADX, PDI, MDI }, "");
        }

        public override string LongName { get { return "Average Directional Index"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// SAR: Parabolic Stop And Reverse. The acceleration starts at STEP percent, grows by STEP at each new extreme
    /// and stops at MAXP percent.
    /// </summary>
    public class SAR : FormulaBase
    {
        public double STEP;
        public double MAXP;
        public SAR()
        {
            AddParam("STEP", "2", "1", "10", "Step %", FormulaParamType.Double);
            AddParam("MAXP", "20", "5", "50", "Maximum %", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData high = HIGH;
            FormulaData low = LOW;
            FormulaData SAR = new FormulaData(high.Length);
            SAR.Name = "SAR";
            if (SAR.Length > 0) SAR.Data[0] = double.NaN;
            if (SAR.Length > 1)
            {
                // The first trend follows the first two bars: up when the second high is higher.
                bool up = high.Data[1] >= high.Data[0];
                double af = STEP / 100;
                double ep = up ? high.Data[1] : low.Data[1];
                double sar = up ? low.Data[0] : high.Data[0];
                SAR.Data[1] = sar;
                for (int i = 2; i < SAR.Length; i++)
                {
                    sar = sar + af * (ep - sar);
                    // The stop never enters the range of the two bars before.
                    sar = up ? Math.Min(sar, Math.Min(low.Data[i - 1], low.Data[i - 2])) : Math.Max(sar, Math.Max(high.Data[i - 1], high.Data[i - 2]));
                    if (up ? low.Data[i] < sar : high.Data[i] > sar)
                    {
                        // Reversal: the stop jumps to the extreme of the trend that ended.
                        up = !up;
                        sar = ep;
                        ep = up ? high.Data[i] : low.Data[i];
                        af = STEP / 100;
                    }
                    else if (up ? high.Data[i] > ep : low.Data[i] < ep)
                    {
                        ep = up ? high.Data[i] : low.Data[i];
                        af = Math.Min(af + STEP / 100, MAXP / 100);
                    }
                    SAR.Data[i] = sar;
                }
            }
            SAR.SetAttrs("CircleDot");
            return new FormulaPackage(new FormulaData[] { SAR }, "");
        }

        public override string LongName { get { return "Parabolic SAR"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ZIG: the zig-zag of the close, turning where the close reverses by N percent.
    /// </summary>
    public class ZIG : FormulaBase
    {
        public double N;
        public ZIG()
        {
            AddParam("N", "5", "1", "100", "Percent", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData Z = ZIG(N);
            Z.Name = "ZIG";
            return new FormulaPackage(new FormulaData[] { Z }, "");
        }

        public override string LongName { get { return "Zig Zag"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ROC: percent change of the close over N bars, with its M-bar average.
    /// </summary>
    public class ROC : FormulaBase
    {
        public double N;
        public double M;
        public ROC()
        {
            AddParam("N", "12", "1", "100", "Period", FormulaParamType.Double);
            AddParam("M", "6", "1", "50", "Average", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData ROC = (CLOSE - REF(CLOSE, N)) / REF(CLOSE, N) * 100;
            ROC.Name = "ROC";
            FormulaData MAROC = MA(ROC, M);
            MAROC.Name = "MAROC";
            MAROC.SetAttrs("StyleDash");
            return new FormulaPackage(new FormulaData[] { ROC, MAROC }, "");
        }

        public override string LongName { get { return "Price Rate of Change"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// WR: Williams %R, where the close lies in the N-bar range, from 0 at the high to -100 at the low.
    /// </summary>
    public class WR : FormulaBase
    {
        public double N;
        public WR()
        {
            AddParam("N", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData WR = (HHV(HIGH, N) - CLOSE) / (HHV(HIGH, N) - LLV(LOW, N)) * -100;
            WR.Name = "WR";
            FormulaData A = -20;
            A.SetAttrs("HighSpeed,ColorBlue");
            FormulaData B = -80;
            B.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { WR, A, B }, "");
        }

        public override string LongName { get { return "Williams %R"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ATR: Wilder's Average True Range over N bars.
    /// </summary>
    public class ATR : FormulaBase
    {
        public double N;
        public ATR()
        {
            AddParam("N", "14", "1", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LC = REF(CLOSE, 1);
            // The first bar has no prior close, so its true range is its high-low range.
            FormulaData TR = IF(LC > 0, MAX(HIGH - LOW, ABS(HIGH - LC), ABS(LOW - LC)), HIGH - LOW);
            TR.Name = "TR";
            FormulaData ATR = SMA(TR, N, 1);
            ATR.Name = "ATR";
            return new FormulaPackage(new FormulaData[] { ATR }, "");
        }

        public override string LongName { get { return "Average True Range"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// Aroon: how recent the N-bar high (UP) and low (DOWN) are, from 100 on the bar itself to 0 N bars back.
    /// </summary>
    public class Aroon : FormulaBase
    {
        public double N;
        public Aroon()
        {
            AddParam("N", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData high = HIGH;
            FormulaData low = LOW;
            int n = (int)N;
            FormulaData UP = new FormulaData(high.Length);
            UP.Name = "UP";
            FormulaData DOWN = new FormulaData(high.Length);
            DOWN.Name = "DOWN";
            for (int i = 0; i < high.Length; i++)
            {
                if (i < n)
                {
                    UP.Data[i] = DOWN.Data[i] = double.NaN;
                    continue;
                }
                int hi = i, lo = i;
                for (int j = i - n; j <= i; j++)
                {
                    if (high.Data[j] >= high.Data[hi]) hi = j;
                    if (low.Data[j] <= low.Data[lo]) lo = j;
                }
                UP.Data[i] = (n - (i - hi)) * 100.0 / n;
                DOWN.Data[i] = (n - (i - lo)) * 100.0 / n;
            }
            DOWN.SetAttrs("ColorRed");
            return new FormulaPackage(new FormulaData[] { UP, DOWN }, "");
        }

        public override string LongName { get { return "Aroon"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ASI: Accumulation Swing Index, the running total of the Swing Index (SI).
    /// </summary>
    public class ASI : FormulaBase
    {
        public ASI()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData ASI = SUM(FML(DP, "SI"), 0);
            ASI.Name = "ASI";
            return new FormulaPackage(new FormulaData[] { ASI }, "");
        }

        public override string LongName { get { return "Accumulation Swing Index"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// OBV: On Balance Volume, the running total of volume added on up closes and taken off on down closes, with its
    /// N-bar average.
    /// </summary>
    public class OBV : FormulaBase
    {
        public double N;
        public OBV()
        {
            AddParam("N", "5", "1", "100", "Average", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData OBV = SUM(IF(CLOSE > REF(CLOSE, 1), VOL, IF(CLOSE < REF(CLOSE, 1), -VOL, 0)), 0);
            OBV.Name = "OBV";
            FormulaData MAOBV = MA(OBV, N);
            MAOBV.Name = "MAOBV";
            return new FormulaPackage(new FormulaData[] { OBV, MAOBV }, "");
        }

        public override string LongName { get { return "On Balance Volume"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// CMF: Chaikin Money Flow, the N-bar sum of volume weighted by where the close lies in the bar's range, over the
    /// N-bar volume.
    /// </summary>
    public class CMF : FormulaBase
    {
        public double N;
        public CMF()
        {
            AddParam("N", "20", "1", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            // A bar without range adds no money flow.
            FormulaData MFV = IF(HIGH > LOW, ((CLOSE - LOW) - (HIGH - CLOSE)) / (HIGH - LOW) * VOL, 0);
            FormulaData CMF = SUM(MFV, N) / SUM(VOL, N);
            CMF.Name = "CMF";
            return new FormulaPackage(new FormulaData[] { CMF }, "");
        }

        public override string LongName { get { return "Chaikin Money Flow"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// AD: Chaikin's Accumulation/Distribution line, the running total of the money flow volume.
    /// </summary>
    public class AD : FormulaBase
    {
        public AD()
        {
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData AD = SUM(IF(HIGH > LOW, ((CLOSE - LOW) - (HIGH - CLOSE)) / (HIGH - LOW) * VOL, 0), 0);
            AD.Name = "AD";
            return new FormulaPackage(new FormulaData[] { AD }, "");
        }

        public override string LongName { get { return "Accumulation/Distribution"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// CCI: Commodity Channel Index, the typical price's distance from its N-bar average in units of 0.015 times the
    /// mean deviation.
    /// </summary>
    public class CCI : FormulaBase
    {
        public double N;
        public CCI()
        {
            AddParam("N", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData TP = (HIGH + LOW + CLOSE) / 3;
            FormulaData MATP = MA(TP, N);
            int n = (int)N;
            FormulaData CCI = new FormulaData(TP.Length);
            CCI.Name = "CCI";
            for (int i = 0; i < TP.Length; i++)
            {
                double dev = 0;
                for (int j = i - n + 1; j <= i && j >= 0; j++) dev += Math.Abs(TP.Data[j] - MATP.Data[i]);
                CCI.Data[i] = i < n - 1 ? double.NaN : (TP.Data[i] - MATP.Data[i]) / (0.015 * dev / n);
            }
            FormulaData A = 100;
            A.SetAttrs("HighSpeed,ColorBlue");
            FormulaData B = -100;
            B.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { CCI, A, B }, "");
        }

        public override string LongName { get { return "Commodity Channel Index"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ptRSI: the two RSI lines of the default view, RSI(N1) in red and RSI(N2) in black.
    /// </summary>
    public class ptRSI : FormulaBase
    {
        public double N1;
        public double N2;
        public ptRSI()
        {
            AddParam("N1", "9", "2", "100", "Period", FormulaParamType.Double);
            AddParam("N2", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData R1 = FML(DP, "RSI(" + N1 + ",1)[RSI]");
            R1.Name = "RSI" + N1;
            FormulaData R2 = FML(DP, "RSI(" + N2 + ",2)[RSI]");
            R2.Name = "RSI" + N2;
            FormulaData A = 70;
            A.SetAttrs("HighSpeed,ColorBlue");
            FormulaData B = 30;
            B.SetAttrs("HighSpeed,ColorBlue");
            return new FormulaPackage(new FormulaData[] { R1, R2, A, B }, "");
        }

        public override string LongName { get { return "Relative Strength Index"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// AreaRSI: RSI(N) over the shaded band from 30 to 70.
    /// </summary>
    public class AreaRSI : FormulaBase
    {
        public double N;
        public AreaRSI()
        {
            AddParam("N", "14", "2", "100", "Period", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData RSI = FML(DP, "RSI(" + N + ")[RSI]");
            FormulaData RN = FILLRGN(1, 30, 70);
            RN.SetAttrs("Brush#200000C0");
            return new FormulaPackage(new FormulaData[] { RSI, RN }, "");
        }

        public override string LongName { get { return "Area Relative Strength Index"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// PKSTOC: the %K line of Stochastic(N,M1,M2).
    /// </summary>
    public class PKSTOC : FormulaBase
    {
        public double N;
        public double M1;
        public double M2;
        public PKSTOC()
        {
            AddParam("N", "14", "1", "100", "", FormulaParamType.Double);
            AddParam("M1", "3", "1", "50", "", FormulaParamType.Double);
            AddParam("M2", "3", "1", "50", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData K = FML(DP, "Stochastic(" + N + "," + M1 + "," + M2 + ")[K]");
            return new FormulaPackage(new FormulaData[] { K }, "");
        }

        public override string LongName { get { return "%K - Stochastic"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// PDSTOC: the %D line of Stochastic(N,M1,M2).
    /// </summary>
    public class PDSTOC : FormulaBase
    {
        public double N;
        public double M1;
        public double M2;
        public PDSTOC()
        {
            AddParam("N", "14", "1", "100", "", FormulaParamType.Double);
            AddParam("M1", "3", "1", "50", "", FormulaParamType.Double);
            AddParam("M2", "3", "1", "50", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData D = FML(DP, "Stochastic(" + N + "," + M1 + "," + M2 + ")[D]");
            return new FormulaPackage(new FormulaData[] { D }, "");
        }

        public override string LongName { get { return "%D - Stochastic"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// FastSTO: the fast stochastic, the raw N-bar %K and its M-bar average %D.
    /// </summary>
    public class FastSTO : FormulaBase
    {
        public double N;
        public double M;
        public FastSTO()
        {
            AddParam("N", "14", "1", "100", "", FormulaParamType.Double);
            AddParam("M", "3", "1", "50", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData K = (CLOSE - LLV(LOW, N)) / (HHV(HIGH, N) - LLV(LOW, N)) * 100;
            K.Name = "K";
            FormulaData D = MA(K, M);
            D.Name = "D";
            D.SetAttrs("StyleDash");
            return new FormulaPackage(new FormulaData[] { K, D }, "");
        }

        public override string LongName { get { return "Fast Stochastic"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// TRIX: percent change of the triple N-bar EMA of the close, with its M-bar average.
    /// </summary>
    public class TRIX : FormulaBase
    {
        public double N;
        public double M;
        public TRIX()
        {
            AddParam("N", "12", "2", "100", "", FormulaParamType.Double);
            AddParam("M", "9", "1", "100", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData TR = EMA(EMA(EMA(CLOSE, N), N), N);
            FormulaData TRIX = (TR - REF(TR, 1)) / REF(TR, 1) * 100;
            TRIX.Name = "TRIX";
            FormulaData TRMA = MA(TRIX, M);
            TRMA.Name = "TRMA";
            return new FormulaPackage(new FormulaData[] { TRIX, TRMA }, "");
        }

        public override string LongName { get { return "Triple Exponentially Smoothed Average"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// StochRSI: where RSI(N) lies in its N-bar range, 0 to 100, with its M-bar average.
    /// </summary>
    public class StochRSI : FormulaBase
    {
        public double N;
        public double M;
        public StochRSI()
        {
            AddParam("N", "14", "2", "100", "", FormulaParamType.Double);
            AddParam("M", "3", "1", "50", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData RSI = FML(DP, "RSI(" + N + ")[RSI]");
            FormulaData SR = (RSI - LLV(RSI, N)) / (HHV(RSI, N) - LLV(RSI, N)) * 100;
            SR.Name = "StochRSI";
            FormulaData MASR = MA(SR, M);
            MASR.Name = "MA";
            MASR.SetAttrs("StyleDash");
            return new FormulaPackage(new FormulaData[] { SR, MASR }, "");
        }

        public override string LongName { get { return "Stochastic RSI"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// ULT: Larry Williams' Ultimate Oscillator, buying pressure over true range on N1, N2 and N3 bars weighted 4:2:1.
    /// </summary>
    public class ULT : FormulaBase
    {
        public double N1;
        public double N2;
        public double N3;
        public ULT()
        {
            AddParam("N1", "7", "1", "100", "", FormulaParamType.Double);
            AddParam("N2", "14", "1", "100", "", FormulaParamType.Double);
            AddParam("N3", "28", "1", "200", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData LC = REF(CLOSE, 1);
            FormulaData BP = CLOSE - MIN(LOW, LC);
            FormulaData TR = MAX(HIGH, LC) - MIN(LOW, LC);
            FormulaData ULT = (4 * SUM(BP, N1) / SUM(TR, N1) + 2 * SUM(BP, N2) / SUM(TR, N2) + SUM(BP, N3) / SUM(TR, N3)) / 7 * 100;
            ULT.Name = "ULT";
            return new FormulaPackage(new FormulaData[] { ULT }, "");
        }

        public override string LongName { get { return "Ultimate Oscillator"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// BBWidth: Bollinger BandWidth, the distance between the bands of AreaBB(N,P) over their middle.
    /// </summary>
    public class BBWidth : FormulaBase
    {
        public double N;
        public double P;
        public BBWidth()
        {
            AddParam("N", "20", "5", "300", "", FormulaParamType.Double);
            AddParam("P", "2", "0.1", "10", "", FormulaParamType.Double);
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData MID = MA(CLOSE, N);
            FormulaData BBW = 2 * P * STD(CLOSE, N) / MID;
            BBW.Name = "BBWidth";
            return new FormulaPackage(new FormulaData[] { BBW }, "");
        }

        public override string LongName { get { return "Bollinger BandWidth"; } }
        public override string Description { get { return ""; } }
    }

    /// <summary>
    /// PVO: Percentage Volume Oscillator, the PPO of the volume, with its N-bar EMA.
    /// </summary>
    public class PVO : FormulaBase
    {
        public double LONG;
        public double SHORT;
        public double N;
        public PVO()
        {
            AddParam("LONG", "26", "5", "100", "");
            AddParam("SHORT", "12", "2", "40", "");
            AddParam("N", "9", "1", "100", "");
        }

        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            FormulaData PVO = (EMA(VOL, SHORT) - EMA(VOL, LONG)) / EMA(VOL, LONG) * 100;
            PVO.Name = "PVO";
            FormulaData Average = EMA(PVO, N);
            Average.Name = "Signal";
            return new FormulaPackage(new FormulaData[] { PVO, Average }, "");
        }

        public override string LongName { get { return "Percentage Volume Oscillator"; } }
        public override string Description { get { return ""; } }
    }
}
