// Stand-in for Easychart.Finance.FormulaChart: the areas of a chart over one data provider, laid out top to bottom and drawn plainly.
using System;
using System.Collections;
using System.Drawing;
using System.Globalization;
using Easychart.Finance.DataProvider;

namespace Easychart.Finance
{
    /// <summary>What a point of the chart is over: the area and the bar (an index into the data provider's series).</summary>
    public class FormulaHitInfo
    {
        public FormulaHitType HitType = FormulaHitType.None;
        public FormulaArea Area;
        public int CursorPos;
    }

    /// <summary>The look of a chart; BeforeApplySkin lets the program change it before the areas take it.</summary>
    public class FormulaSkin
    {
        public string Name = "";
        public Color BackColor = Color.White;
        public Color ForeColor = Color.Black;
        public FormulaAxisY AxisY = new FormulaAxisY();
    }

    /// <summary>The areas of a chart; an area added joins the chart and binds to its data.</summary>
    public class AreaCollection : CollectionBase
    {
        private readonly FormulaChart chart;

        public AreaCollection(FormulaChart Chart) { chart = Chart; }

        public FormulaArea this[int Index] { get { return (FormulaArea)List[Index]; } }

        public int Add(FormulaArea Area) { return List.Add(Area); }

        public void Remove(FormulaArea Area) { List.Remove(Area); }

        protected override void OnInsertComplete(int Index, object Value)
        {
            ((FormulaArea)Value).Parent = chart;
            chart.OnChanged();
        }

        protected override void OnRemoveComplete(int Index, object Value) { chart.OnChanged(); }
    }

    public class FormulaChart
    {
        public AreaCollection Areas;
        public IDataProvider DataProvider;
        public int CurrentYAxisWidth = 60;
        public StockRenderType StockRenderType = StockRenderType.Candle;
        // The bars drawn last and the width of each.
        internal int StartBar;
        internal float BarWidth = 1;
        private Rectangle plot;

        /// <summary>Raised when an area or a formula is added or removed.</summary>
        internal event EventHandler Changed;

        public FormulaChart() { Areas = new AreaCollection(this); }

        /// <summary>Sender is the area whose formulas changed, else the chart.</summary>
        internal void OnChanged(object Sender = null) { if (Changed != null) Changed(Sender ?? this, EventArgs.Empty); }

        public FormulaArea this[int Index] { get { return Areas[Index]; } }

        /// <summary>Each area's formulas as FormulaToString('#') gives them, the areas joined with ";".</summary>
        internal string AreasToString()
        {
            string[] areas = new string[Areas.Count];
            for (int i = 0; i < areas.Length; i++) areas[i] = Areas[i].FormulaToString('#');
            return string.Join(";", areas);
        }

        /// <summary>The area of that name, without regard to case; null if none.</summary>
        public FormulaArea this[string Name]
        {
            get
            {
                foreach (FormulaArea a in Areas) if (string.Equals(a.Name, Name, StringComparison.OrdinalIgnoreCase)) return a;
                return null;
            }
        }

        /// <summary>The area that draws the prices: the first holding MAIN in its name, else the first.</summary>
        public FormulaArea MainArea
        {
            get
            {
                foreach (FormulaArea a in Areas) if (a.Name.ToUpperInvariant().Contains("MAIN")) return a;
                return Areas.Count > 0 ? Areas[0] : null;
            }
        }

        public void Bind()
        {
            foreach (FormulaArea a in Areas) a.Bind();
        }

        internal float X(double Bar) { return (float)(plot.Left + (Bar - StartBar + 0.5) * BarWidth); }

        internal int BarAt(float X) { return StartBar + (int)Math.Floor((X - plot.Left) / BarWidth); }

        /// <summary>The area under the point and the bar under it, within the data.</summary>
        public FormulaHitInfo GetHitInfo(float X, float Y)
        {
            FormulaHitInfo h = new FormulaHitInfo();
            foreach (FormulaArea a in Areas)
                if (a.Rect.Contains((int)X, (int)Y))
                {
                    h.HitType = FormulaHitType.Area;
                    h.Area = a;
                }
            int count = DataProvider == null ? 0 : DataProvider.Count;
            h.CursorPos = Math.Max(0, Math.Min(BarAt(X), count - 1));
            return h;
        }

        /// <summary>Gives the areas, in order, the weights in AreaPercent ("1;1;6;1"); one without a weight gets 1.</summary>
        internal void SetWeights(string AreaPercent)
        {
            string[] parts = (AreaPercent ?? "").Split(';');
            for (int i = 0; i < Areas.Count; i++)
                if (i >= parts.Length || !double.TryParse(parts[i], NumberStyles.Float, CultureInfo.InvariantCulture, out Areas[i].Weight) || Areas[i].Weight <= 0) Areas[i].Weight = 1;
        }

        /// <summary>The areas' weights in order, as AreaPercent gives them.</summary>
        internal string WeightsToString()
        {
            string[] weights = new string[Areas.Count];
            for (int i = 0; i < weights.Length; i++) weights[i] = Areas[i].Weight.ToString(CultureInfo.InvariantCulture);
            return string.Join(";", weights);
        }

        /// <summary>
        /// Draws bars Start to End in Bounds: the areas share the height by their weights,
        /// dates under each area whose X axis is visible.
        /// </summary>
        internal void Render(Graphics g, Rectangle Bounds, int Start, int End, bool Log, FormulaSkin Skin,
            string PriceLabelFormat, bool ShowOverlayValues, bool ShowIndicatorValues, bool Intraday)
        {
            StartBar = Start;
            g.Clear(Skin.BackColor);
            if (Areas.Count == 0) return;
            double total = 0;
            foreach (FormulaArea a in Areas) total += a.Weight;
            double[] dates = DataProvider == null ? null : DataProvider["DATE"];
            float top = Bounds.Top;
            using (Font font = new Font(FontFamily.GenericSansSerif, 7.5f))
            using (Brush fore = new SolidBrush(Skin.ForeColor))
                for (int i = 0; i < Areas.Count; i++)
                {
                    FormulaArea a = Areas[i];
                    float height = (float)(Bounds.Height * a.Weight / total);
                    a.Rect = new Rectangle(Bounds.Left, (int)top, Bounds.Width, (int)height);
                    int left = a.AxisY.AxisPos == AxisPos.Left ? a.Rect.Left + CurrentYAxisWidth : a.Rect.Left;
                    a.Plot = new Rectangle(left, a.Rect.Top + 1, Math.Max(1, a.Rect.Width - CurrentYAxisWidth - 1), Math.Max(1, a.Rect.Height - (a.AxisX.Visible ? 16 : 2)));
                    plot = a.Plot;
                    BarWidth = (float)plot.Width / Math.Max(1, End - Start + 1);
                    a.Measure(Start, End, Log);
                    bool main = a == MainArea;
                    a.Render(g, this, Start, End, Skin.ForeColor, main ? PriceLabelFormat : "", main ? ShowOverlayValues : ShowIndicatorValues);
                    if (a.AxisX.Visible && dates != null)
                    {
                        float lastRight = float.MinValue;
                        for (int b = Start; b <= End && b < dates.Length; b++)
                        {
                            float x = X(b);
                            if (x < lastRight + 10) continue;
                            string s = DateTime.FromOADate(dates[b]).ToString(Intraday ? "dd.MM HH:mm" : "dd.MM.yy", CultureInfo.InvariantCulture);
                            g.DrawString(s, font, fore, x, a.Plot.Bottom + 1);
                            lastRight = x + g.MeasureString(s, font).Width;
                        }
                    }
                    top += height;
                }
        }
    }
}
