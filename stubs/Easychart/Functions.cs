// Stand-in for the functions of Easychart.Finance.FormulaBase that the formulas call: moving averages, windows, crosses and the zig-zag family.
using System;
using System.Collections.Generic;

namespace Easychart.Finance
{
    public abstract partial class FormulaBase
    {
        #region Helpers
        private static FormulaData New(int Length)
        {
            FormulaData r = new FormulaData(Length);
            for (int i = 0; i < Length; i++) r.Data[i] = double.NaN;
            return r;
        }

        /// <summary>The greatest and the least of the values that are numbers; NaN if none is.</summary>
        private static double Highest(double[] w) { double m = double.NaN; foreach (double d in w) if (!double.IsNaN(d) && !(d <= m)) m = d; return m; }
        private static double Lowest(double[] w) { double m = double.NaN; foreach (double d in w) if (!double.IsNaN(d) && !(d >= m)) m = d; return m; }

        /// <summary>f over the last n values up to each bar (the bars so far when n is 0 or Partial); NaN before n bars.</summary>
        private static FormulaData Window(FormulaData X, double N, bool Partial, Func<double[], double> f)
        {
            int n = (int)N;
            FormulaData r = New(X.Length);
            for (int i = 0; i < X.Length; i++)
            {
                int len = n <= 0 ? i + 1 : Math.Min(n, i + 1);
                if (len < n && !Partial) continue;
                double[] w = new double[len];
                Array.Copy(X.Data, i - len + 1, w, 0, len);
                r.Data[i] = f(w);
            }
            return r;
        }

        private static double Sum(double[] w) { double s = 0; foreach (double d in w) s += d; return s; }
        #endregion

        #region Arithmetic
        public static FormulaData ABS(FormulaData X) { return FormulaData.Map(X, Math.Abs); }
        /// <summary>Natural logarithm.</summary>
        public static FormulaData LOG(FormulaData X) { return FormulaData.Map(X, Math.Log); }
        public static FormulaData SQRT(FormulaData X) { return FormulaData.Map(X, Math.Sqrt); }

        public static FormulaData IF(FormulaData Cond, FormulaData A, FormulaData B)
        {
            FormulaData r = new FormulaData(Math.Max(Cond.Length, Math.Max(A.Length, B.Length)));
            for (int i = 0; i < r.Length; i++) r.Data[i] = FormulaData.True(Cond.At(i)) ? A.At(i) : B.At(i);
            // A drawing (such as STOCK) chosen by the condition stays a drawing where it is chosen.
            FormulaData drawn = A.RenderType != FormulaRenderType.Normal ? A : B;
            r.RenderType = drawn.RenderType;
            r.RenderArgs = drawn.RenderArgs;
            return r;
        }

        /// <summary>The greatest of the series at each bar.</summary>
        public static FormulaData MAX(params FormulaData[] X)
        {
            FormulaData r = X[0];
            for (int i = 1; i < X.Length; i++) r = FormulaData.Map(r, X[i], Math.Max);
            return r;
        }

        public static FormulaData MIN(params FormulaData[] X)
        {
            FormulaData r = X[0];
            for (int i = 1; i < X.Length; i++) r = FormulaData.Map(r, X[i], Math.Min);
            return r;
        }

        /// <summary>The greatest value of the whole series, at every bar.</summary>
        public static FormulaData MAXVALUE(FormulaData X)
        {
            double m = Highest(X.Data);
            return FormulaData.Map(X, d => m);
        }

        public static FormulaData MINVALUE(FormulaData X)
        {
            double m = Lowest(X.Data);
            return FormulaData.Map(X, d => m);
        }
        #endregion

        #region Bars before
        /// <summary>The value N bars before (after, for a negative N); NaN where there is none.</summary>
        public static FormulaData REF(FormulaData X, double N)
        {
            int n = (int)N;
            FormulaData r = New(X.Length);
            for (int i = 0; i < X.Length; i++)
                if (i - n >= 0 && i - n < X.Length) r.Data[i] = X.Data[i - n];
            return r;
        }

        /// <summary>Highest value of the last N bars (of the bars so far while fewer, all bars for 0).</summary>
        public static FormulaData HHV(FormulaData X, double N)
        {
            return Window(X, N, true, Highest);
        }

        public static FormulaData LLV(FormulaData X, double N)
        {
            return Window(X, N, true, Lowest);
        }

        /// <summary>Sum of the last N bars; N = 0 gives the running total.</summary>
        public static FormulaData SUM(FormulaData X, double N)
        {
            if ((int)N > 0) return Window(X, N, false, Sum);
            FormulaData r = New(X.Length);
            double s = double.NaN;
            for (int i = 0; i < X.Length; i++)
            {
                if (!double.IsNaN(X.Data[i])) s = double.IsNaN(s) ? X.Data[i] : s + X.Data[i];
                r.Data[i] = s;
            }
            return r;
        }

        /// <summary>Simple moving average of N bars.</summary>
        public static FormulaData MA(FormulaData X, double N) { return Window(X, N, false, w => Sum(w) / w.Length); }

        /// <summary>Sample standard deviation of N bars.</summary>
        public static FormulaData STD(FormulaData X, double N)
        {
            return Window(X, N, false, w =>
            {
                double mean = Sum(w) / w.Length, s = 0;
                foreach (double d in w) s += (d - mean) * (d - mean);
                return Math.Sqrt(s / (w.Length - 1));
            });
        }

        /// <summary>Linear regression over N bars, the fitted line's value at the last bar.</summary>
        public static FormulaData LR(FormulaData X, double N)
        {
            return Window(X, N, false, w =>
            {
                int n = w.Length;
                double sx = 0, sy = 0, sxy = 0, sxx = 0;
                for (int i = 0; i < n; i++) { sx += i; sy += w[i]; sxy += i * w[i]; sxx += i * i; }
                double slope = n < 2 ? 0 : (n * sxy - sx * sy) / (n * sxx - sx * sx);
                return sy / n + slope * (n - 1 - sx / n);
            });
        }

        /// <summary>Y = A*X + (1-A)*Y', starting from the first value.</summary>
        public static FormulaData DMA(FormulaData X, double A)
        {
            FormulaData r = New(X.Length);
            double y = double.NaN;
            for (int i = 0; i < X.Length; i++)
            {
                double x = X.Data[i];
                if (double.IsNaN(x)) continue;
                y = double.IsNaN(y) ? x : A * x + (1 - A) * y;
                r.Data[i] = y;
            }
            return r;
        }

        /// <summary>Exponential moving average: DMA with A = 2/(N+1).</summary>
        public static FormulaData EMA(FormulaData X, double N) { return DMA(X, 2 / (N + 1)); }

        /// <summary>Y = (M*X + (N-M)*Y')/N, starting from the first value.</summary>
        public static FormulaData SMA(FormulaData X, double N, double M) { return DMA(X, M / N); }

        /// <summary>1 on the bar where A rises above B.</summary>
        public static FormulaData CROSS(FormulaData A, FormulaData B)
        {
            FormulaData r = new FormulaData(Math.Max(A.Length, B.Length));
            for (int i = 1; i < r.Length; i++) r.Data[i] = A.At(i - 1) <= B.At(i - 1) && A.At(i) > B.At(i) ? 1 : 0;
            return r;
        }

        /// <summary>1 where A rises above B after N bars below it.</summary>
        public static FormulaData LONGCROSS(FormulaData A, FormulaData B, double N)
        {
            int n = (int)N;
            FormulaData r = new FormulaData(Math.Max(A.Length, B.Length));
            for (int i = n; i < r.Length; i++)
            {
                bool below = true;
                for (int j = 1; j <= n; j++) below &= A.At(i - j) < B.At(i - j);
                r.Data[i] = below && A.At(i) > B.At(i) ? 1 : 0;
            }
            return r;
        }

        /// <summary>Where X holds, 1 on that bar and the N-1 bars before it; 0 elsewhere.</summary>
        public static FormulaData BACKSET(FormulaData X, double N)
        {
            FormulaData r = new FormulaData(X.Length);
            for (int i = 0; i < X.Length; i++)
                if (FormulaData.True(X.Data[i]))
                    for (int j = Math.Max(0, i - (int)N + 1); j <= i; j++) r.Data[j] = 1;
            return r;
        }

        /// <summary>
        /// Where Cond holds, the value Ratio of the way from Data at the previous bar where Cond held to Data at
        /// this bar (the retracement level); NaN elsewhere.
        /// </summary>
        public static FormulaData TOVALUE(FormulaData Cond, FormulaData Data, double Ratio)
        {
            FormulaData r = New(Data.Length);
            int prev = -1;
            for (int i = 0; i < r.Length; i++)
            {
                if (!FormulaData.True(Cond.At(i))) continue;
                if (prev >= 0) r.Data[i] = Data.At(prev) + (Data.At(i) - Data.At(prev)) * Ratio;
                prev = i;
            }
            return r;
        }
        #endregion

        #region Zig-zag of the close
        /// <summary>Turning points of the close p that reverses by N percent; the last is the last bar. Peaks have Kind 1, troughs -1.</summary>
        private static List<KeyValuePair<int, int>> Turns(double[] p, double N)
        {
            double r = N / 100;
            List<KeyValuePair<int, int>> turns = new List<KeyValuePair<int, int>>();
            if (p.Length == 0) return turns;
            int trend = 0, low = 0, high = 0, cand = 0;
            for (int i = 1; i < p.Length; i++)
            {
                if (trend == 0)
                {
                    if (p[i] >= p[low] * (1 + r)) { turns.Add(new KeyValuePair<int, int>(low, -1)); trend = 1; cand = i; }
                    else if (p[i] <= p[high] * (1 - r)) { turns.Add(new KeyValuePair<int, int>(high, 1)); trend = -1; cand = i; }
                    else { if (p[i] < p[low]) low = i; if (p[i] > p[high]) high = i; }
                }
                else if (trend == 1)
                {
                    if (p[i] > p[cand]) cand = i;
                    else if (p[i] <= p[cand] * (1 - r)) { turns.Add(new KeyValuePair<int, int>(cand, 1)); trend = -1; cand = i; }
                }
                else
                {
                    if (p[i] < p[cand]) cand = i;
                    else if (p[i] >= p[cand] * (1 + r)) { turns.Add(new KeyValuePair<int, int>(cand, -1)); trend = 1; cand = i; }
                }
            }
            if (trend != 0 && cand != p.Length - 1) turns.Add(new KeyValuePair<int, int>(cand, trend));
            turns.Add(new KeyValuePair<int, int>(p.Length - 1, 0));
            return turns;
        }

        /// <summary>The zig-zag line: the close at the turning points, joined by straight lines.</summary>
        public FormulaData ZIG(double N)
        {
            double[] p = CLOSE.Data;
            List<KeyValuePair<int, int>> t = Turns(p, N);
            FormulaData r = New(p.Length);
            for (int k = 0; k + 1 < t.Count; k++)
            {
                int a = t[k].Key, b = t[k + 1].Key;
                for (int i = a; i <= b; i++) r.Data[i] = p[a] + (p[b] - p[a]) * (i - a) / Math.Max(b - a, 1);
            }
            if (t.Count == 1) r.Data[0] = p[0];
            return r;
        }

        /// <summary>The percent change of the zig-zag leg that each bar lies on.</summary>
        public FormulaData ZIGP(double N)
        {
            double[] p = CLOSE.Data;
            List<KeyValuePair<int, int>> t = Turns(p, N);
            FormulaData r = New(p.Length);
            for (int k = 0; k + 1 < t.Count; k++)
                for (int i = t[k].Key + 1; i <= t[k + 1].Key; i++) r.Data[i] = (p[t[k + 1].Key] - p[t[k].Key]) / p[t[k].Key] * 100;
            return r;
        }

        private FormulaData Marks(double N, int Kind)
        {
            double[] p = CLOSE.Data;
            FormulaData r = new FormulaData(p.Length);
            foreach (KeyValuePair<int, int> t in Turns(p, N)) if (t.Value == Kind) r.Data[t.Key] = 1;
            return r;
        }

        /// <summary>1 on the zig-zag's peaks.</summary>
        public FormulaData FINDPEAK(double N) { return Marks(N, 1); }
        public FormulaData FINDTROUGH(double N) { return Marks(N, -1); }

        /// <summary>At each bar, the close (Bars false) or the bars since (Bars true) of the M-th latest turning point of Kind.</summary>
        private FormulaData Turn(double N, double M, int Kind, bool Bars)
        {
            double[] p = CLOSE.Data;
            List<int> seen = new List<int>();
            List<KeyValuePair<int, int>> t = Turns(p, N);
            FormulaData r = New(p.Length);
            for (int i = 0, k = 0; i < p.Length; i++)
            {
                for (; k < t.Count && t[k].Key <= i; k++) if (t[k].Value == Kind) seen.Add(t[k].Key);
                int m = (int)M;
                if (m >= 1 && seen.Count >= m) r.Data[i] = Bars ? i - seen[seen.Count - m] : p[seen[seen.Count - m]];
            }
            return r;
        }

        public FormulaData PEAK(double N) { return Turn(N, 1, 1, false); }
        public FormulaData PEAK(double N, double M) { return Turn(N, M, 1, false); }
        public FormulaData PEAKBARS(double N) { return Turn(N, 1, 1, true); }
        public FormulaData PEAKBARS(double N, double M) { return Turn(N, M, 1, true); }
        public FormulaData TROUGH(double N) { return Turn(N, 1, -1, false); }
        public FormulaData TROUGH(double N, double M) { return Turn(N, M, -1, false); }
        public FormulaData TROUGHBARS(double N) { return Turn(N, 1, -1, true); }
        public FormulaData TROUGHBARS(double N, double M) { return Turn(N, M, -1, true); }
        #endregion
    }
}
