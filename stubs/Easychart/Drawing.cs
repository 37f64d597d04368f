// Stand-in for the drawing functions of Easychart.Finance.FormulaBase: each gives a series that holds where to draw and what.
using System;

namespace Easychart.Finance
{
    public abstract partial class FormulaBase
    {
        /// <summary>Price where Cond holds, NaN elsewhere, with the render type and what else to draw.</summary>
        private static FormulaData Draw(FormulaData Cond, FormulaData Price, FormulaRenderType Type, params object[] Args)
        {
            FormulaData r = new FormulaData(Math.Max(Cond.Length, Price.Length));
            for (int i = 0; i < r.Length; i++) r.Data[i] = FormulaData.True(Cond.At(i)) ? Price.At(i) : double.NaN;
            r.RenderType = Type;
            r.RenderArgs = Args;
            return r;
        }

        public static FormulaData DRAWICON(FormulaData Cond, FormulaData Price, string Icon) { return Draw(Cond, Price, FormulaRenderType.Icon, Icon); }

        /// <summary>Text may hold {NAME} placeholders, filled from the price series or the series given.</summary>
        public static FormulaData DRAWTEXT(FormulaData Cond, FormulaData Price, string Text) { return Draw(Cond, Price, FormulaRenderType.Text, Text); }
        public static FormulaData DRAWTEXT(FormulaData Cond, FormulaData Price, string Text, FormulaData Data) { return Draw(Cond, Price, FormulaRenderType.Text, Text, Data); }

        public static FormulaData DRAWNUMBER(FormulaData Cond, FormulaData Price, FormulaData Number, string Format) { return Draw(Cond, Price, FormulaRenderType.Number, Number, Format); }

        public static FormulaData PARTLINE(FormulaData Cond, FormulaData Data) { return Draw(Cond, Data, FormulaRenderType.PartLine); }

        /// <summary>A stick from Price1 to Price2 where Cond holds.</summary>
        public static FormulaData STICKLINE(FormulaData Cond, FormulaData Price1, FormulaData Price2) { return Draw(Cond, Price1, FormulaRenderType.StickLine, Price2); }

        /// <summary>The region between A and B where Cond holds.</summary>
        public static FormulaData FILLRGN(FormulaData Cond, FormulaData A, FormulaData B) { return Draw(Cond, A, FormulaRenderType.FillRgn, A, B); }

        /// <summary>The area under Data.</summary>
        public static FormulaData FILLAREA(FormulaData Data) { return Draw(1, Data, FormulaRenderType.FillArea, Data); }

        /// <summary>Candles of the four series; the values are the closes.</summary>
        public static FormulaData GETSTOCK(FormulaData Open, FormulaData Close, FormulaData High, FormulaData Low)
        {
            return Draw(1, Close, FormulaRenderType.Stock, Open, High, Low, Close);
        }

        /// <summary>A line through Price at the bars where Cond holds, straight between them.</summary>
        public static FormulaData POLYLINE(FormulaData Cond, FormulaData Price)
        {
            FormulaData r = Draw(0, Price, FormulaRenderType.PolyLine);
            int prev = -1;
            for (int i = 0; i < r.Length; i++)
            {
                if (!FormulaData.True(Cond.At(i))) continue;
                r.Data[i] = Price.At(i);
                for (int j = prev + 1; prev >= 0 && j < i; j++) r.Data[j] = Price.At(prev) + (Price.At(i) - Price.At(prev)) * (j - prev) / (i - prev);
                prev = i;
            }
            return r;
        }

        /// <summary>
        /// A straight line from Price1, Bars1 bars before the last bar, to Price2, Bars2 bars before it; Expand other
        /// than 0 carries it on to the last bar.
        /// </summary>
        public static FormulaData DRAWLINE(double Bars1, double Price1, double Bars2, double Price2, int Expand)
        {
            FormulaData r = Draw(0, 0, FormulaRenderType.Line, Expand);
            int a = r.Length - 1 - (int)Bars1, b = r.Length - 1 - (int)Bars2;
            if (double.IsNaN(Bars1) || double.IsNaN(Bars2) || a == b) return r;
            int end = Expand != 0 ? r.Length - 1 : Math.Max(a, b);
            for (int i = Math.Max(Math.Min(a, b), 0); i <= end; i++) r.Data[i] = Price1 + (Price2 - Price1) * (i - a) / (b - a);
            return r;
        }

        /// <summary>A mark on the Y axis at the last value of Data, from X1 to X2 pixels off the axis.</summary>
        public static FormulaData DRAWAXISY(FormulaData Data, double X1, double X2) { return Draw(ISLAST(Data), Data, FormulaRenderType.AxisY, X1, X2); }

        public static FormulaData DRAWTEXTAXISY(FormulaData Data, string Text, double X) { return Draw(ISLAST(Data), Data, FormulaRenderType.TextAxisY, Text, X); }

        private static FormulaData ISLAST(FormulaData Data)
        {
            FormulaData r = new FormulaData(Data.Length);
            if (r.Length > 0) r.Data[r.Length - 1] = 1;
            return r;
        }
    }
}
