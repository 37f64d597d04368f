// Stand-in for Easychart.Finance.Win.ChartWinControl: keeps the chart settings the program sets, builds the areas from DefaultFormulas,
// binds them to the symbol's data from the data manager, and draws them plainly; the drawing objects are drawn by the ObjectManager.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Windows.Forms;
using Easychart.Finance.DataProvider;
using Easychart.Finance.Objects;

namespace Easychart.Finance.Win
{
    public delegate void HitInfoMouseEventHandler(object sender, MouseEventArgs e, FormulaHitInfo HitInfo);
    public delegate void ApplySkinEventHandler(object sender, FormulaSkin Skin);

    public class ChartWinControl : Control, IObjectCanvas
    {
        private readonly FormulaChart chart = new FormulaChart();
        private string defaultFormulas = "";
        private string skin = "";
        private FormulaSkin currentSkin = new FormulaSkin();
        private DataCycle currentDataCycle = DataCycle.Day;
        private DataManagerBase dataManager;
        private string symbol = "";
        private bool needData, needAreas, needPercent, needBind, needSkin, binding;
        private string areaPercent = "";
        private int stockBars = 200;
        private ScaleType scaleType = ScaleType.Normal;
        private DateTime startTime, endTime;
        private bool showCrossCursor, showStatistic, showIndicatorValues, showOverlayValues = true, intradayChart;
        private string priceLabelFormat = "";
        private Point cursor = new Point(-1, -1);
        private string printHeader = "";
        private Font printHeaderFont = new Font(FontFamily.GenericSansSerif, 10);

        public event HitInfoMouseEventHandler AfterMouseMove;
        public event EventHandler AfterApplySkin;
        public event ApplySkinEventHandler BeforeApplySkin;

        public ChartWinControl()
        {
            DoubleBuffered = true;
            ResizeRedraw = true;
            chart.Changed += (sender, e) =>
            {
                if (binding) return;
                // A formula added to or removed from a shown area stays in DefaultFormulas.
                if (sender is FormulaArea) defaultFormulas = chart.AreasToString();
                Redraw();
            };
        }

        /// <summary>Draws again, from whatever thread asks.</summary>
        private void Redraw()
        {
            if (!IsHandleCreated) return;
            if (InvokeRequired) BeginInvoke((MethodInvoker)Invalidate);
            else Invalidate();
        }

        private void Set<T>(ref T Field, T Value)
        {
            Field = Value;
            Redraw();
        }

        #region Settings
        /// <summary>The areas and their formulas, bound to the data.</summary>
        public FormulaChart Chart
        {
            get
            {
                EnsureBound();
                return chart;
            }
        }

        /// <summary>The areas as formula names: ";" between areas, "#" between the formulas of one area ("MAIN#EMA(5);VOL").</summary>
        public string DefaultFormulas
        {
            get { return defaultFormulas; }
            set
            {
                defaultFormulas = value ?? "";
                needAreas = true;
                Redraw();
            }
        }

        /// <summary>The areas' shares of the height, in order ("1;1;6;1"); each area keeps its share when areas come or go.</summary>
        public string AreaPercent
        {
            get { return needAreas || needPercent ? areaPercent : chart.WeightsToString(); }
            set
            {
                needPercent = true;
                Set(ref areaPercent, value ?? "");
            }
        }
        public string FavoriteFormulas { get; set; } = "";
        /// <summary>While true, the mouse draws the ObjectManager's current object type.</summary>
        public bool Designing { get; set; }
        public bool IsDragging { get; private set; }
        /// <summary>How many bars are shown, the last ones up to EndTime; int.MaxValue shows them all.</summary>
        public int StockBars { get { return stockBars; } set { Set(ref stockBars, value); } }
        public StockRenderType StockRenderType { get { return chart.StockRenderType; } set { chart.StockRenderType = value; Redraw(); } }
        public ScaleType ScaleType { get { return scaleType; } set { Set(ref scaleType, value); } }
        /// <summary>When set, the first bar shown.</summary>
        public DateTime StartTime { get { return startTime; } set { Set(ref startTime, value); } }
        /// <summary>When set, the last bar shown.</summary>
        public DateTime EndTime { get { return endTime; } set { Set(ref endTime, value); } }
        public ZoomCenterPosition ZoomPosition { get; set; }
        public bool ShowCrossCursor { get { return showCrossCursor; } set { Set(ref showCrossCursor, value); } }
        /// <summary>Shows the date and prices of the bar under the mouse in a box.</summary>
        public bool ShowStatistic { get { return showStatistic; } set { Set(ref showStatistic, value); } }
        public bool ShortStatisticsWindow { get; set; }
        public string StatsWindowFlags { get; set; } = "";
        /// <summary>Whether the titles of the other areas, and of the price area, show the last values.</summary>
        public bool ShowIndicatorValues { get { return showIndicatorValues; } set { Set(ref showIndicatorValues, value); } }
        public bool ShowOverlayValues { get { return showOverlayValues; } set { Set(ref showOverlayValues, value); } }
        /// <summary>The price area's title, with {OPEN}, {HIGH}, {LOW} and {CLOSE} filled in.</summary>
        public string PriceLabelFormat { get { return priceLabelFormat; } set { Set(ref priceLabelFormat, value ?? ""); } }
        /// <summary>Dates are written with the time of day.</summary>
        public bool IntradayChart { get { return intradayChart; } set { Set(ref intradayChart, value); } }
        public ExchangeIntraday IntradayInfo { get; set; }
        public LatestValueType LatestValueType { get; set; }
        public double MaxPrice { get; set; }
        public double MinPrice { get; set; }
        public double MedianDifference { get; set; }
        public bool NativeContextMenu { get; set; }

        public DataCycle CurrentDataCycle
        {
            get { return currentDataCycle; }
            set
            {
                currentDataCycle = value;
                Redraw();
            }
        }

        /// <summary>The skin's name; applying it raises BeforeApplySkin and AfterApplySkin.</summary>
        public string Skin
        {
            get { return skin; }
            set
            {
                skin = value ?? "";
                needSkin = true;
                Redraw();
            }
        }

        public string Symbol
        {
            get { return symbol; }
            set
            {
                symbol = value ?? "";
                needData = true;
                Redraw();
            }
        }

        public DataManagerBase DataManager
        {
            get { return dataManager; }
            set
            {
                dataManager = value;
                needData = true;
                Redraw();
            }
        }

        Control IObjectCanvas.DesignerControl { get { return this; } }
        #endregion

        #region Binding
        public void NeedRedraw() { Redraw(); }

        /// <summary>Runs the formulas again on the data already fetched.</summary>
        public void NeedRefresh()
        {
            needBind = true;
            Redraw();
        }

        /// <summary>Runs the formulas again; ReloadData fetches the symbol's data from the data manager first.</summary>
        public void NeedRebind(bool ReloadData)
        {
            if (ReloadData) needData = true;
            needBind = true;
            Redraw();
        }

        /// <summary>Shows the latest bars, as many as fit at BarWidth pixels each.</summary>
        public void Reset(int BarWidth)
        {
            EndTime = DateTime.MinValue;
            StartTime = DateTime.MinValue;
            StockBars = Math.Max(1, (Width - chart.CurrentYAxisWidth) / Math.Max(1, BarWidth));
            NeedRebind(true);
        }

        /// <summary>Removes the area; DefaultFormulas then names the areas left.</summary>
        public void CloseArea(FormulaArea Area)
        {
            EnsureBound();
            chart.Areas.Remove(Area);
            defaultFormulas = chart.AreasToString();
            Redraw();
        }

        /// <summary>Fetches the data, builds the areas, runs their formulas and applies the skin, as far as something changed.</summary>
        private void EnsureBound()
        {
            binding = true;
            try
            {
                Bind();
            }
            finally
            {
                binding = false;
            }
        }

        private void Bind()
        {
            if (needData)
            {
                needData = false;
                IDataProvider dp = null;
                try
                {
                    if (dataManager != null && symbol != "") dp = dataManager[symbol];
                }
                catch (Exception) { }
                chart.DataProvider = dp;
                needBind = true;
            }
            IDataProvider p = chart.DataProvider;
            if (p != null && currentDataCycle != null && (p.DataCycle == null || p.DataCycle.CycleBase != currentDataCycle.CycleBase || p.DataCycle.Repeat != currentDataCycle.Repeat))
            {
                p.DataCycle = new DataCycle(currentDataCycle.CycleBase, currentDataCycle.Repeat);
                needBind = true;
            }
            if (needAreas)
            {
                needAreas = false;
                var shown = new List<FormulaArea>();
                foreach (FormulaArea a in chart.Areas) shown.Add(a);
                chart.Areas.Clear();
                foreach (string area in defaultFormulas.Split(';'))
                {
                    FormulaArea a = new FormulaArea(chart);
                    foreach (string name in area.Split('#'))
                        try
                        {
                            if (name.Trim() != "") a.AddFormula(name.Trim());
                        }
                        catch (Exception) { }
                    if (a.Formulas.Count > 0) chart.Areas.Add(a);
                    // An area shown before keeps its height; a new one gets an indicator's.
                    FormulaArea old = shown.Find(o => o.FormulaToString('#') == a.FormulaToString('#'));
                    if (old != null) a.Weight = old.Weight;
                    shown.Remove(old);
                }
                needBind = needSkin = true;
            }
            if (needPercent)
            {
                needPercent = false;
                chart.SetWeights(areaPercent);
            }
            foreach (FormulaArea a in chart.Areas)
                if (needBind || a.Dirty) a.Bind(true);
            needBind = false;
            if (needSkin)
            {
                needSkin = false;
                FormulaSkin s = new FormulaSkin { Name = skin };
                if (BeforeApplySkin != null) BeforeApplySkin(this, s);
                currentSkin = s;
                foreach (FormulaArea a in chart.Areas)
                {
                    a.AxisX.Visible = true;
                    a.AxisY.Format = s.AxisY.Format;
                    a.AxisY.MultiplyFactor = s.AxisY.MultiplyFactor;
                    a.AxisY.AutoMultiply = s.AxisY.AutoMultiply;
                }
                if (AfterApplySkin != null) AfterApplySkin(this, EventArgs.Empty);
            }
        }
        #endregion

        #region Drawing
        private void Render(Graphics g, bool WithCursor)
        {
            EnsureBound();
            IDataProvider dp = chart.DataProvider;
            double[] dates = dp == null ? null : dp["DATE"];
            int count = dp == null || dates == null ? 0 : dp.Count;
            int end = count - 1;
            if (EndTime > DateTime.MinValue)
                while (end > 0 && dates[end] > EndTime.ToOADate()) end--;
            int start = Math.Max(0, end - Math.Max(1, StockBars) + 1);
            if (StartTime > DateTime.MinValue)
            {
                start = 0;
                while (start < end && dates[start] < StartTime.ToOADate()) start++;
            }
            bool log = ScaleType == ScaleType.Logarithm || ScaleType == ScaleType.Logarithmic || ScaleType == ScaleType.ArithmeticLogarithm;
            chart.Render(g, ClientRectangle, start, end, log, currentSkin, PriceLabelFormat, ShowOverlayValues, ShowIndicatorValues, IntradayChart);

            bool inside = ClientRectangle.Contains(cursor);
            if (WithCursor && inside)
                using (Pen pen = new Pen(Color.Gray))
                {
                    g.DrawLine(pen, 0, cursor.Y, Width, cursor.Y);
                    g.DrawLine(pen, cursor.X, 0, cursor.X, Height);
                }
            FormulaArea main = chart.MainArea;
            if (ShowStatistic && main != null && count > 0)
            {
                int bar = inside ? Math.Max(start, Math.Min(chart.BarAt(cursor.X), end)) : end;
                string[] names = { "DATE", "OPEN", "HIGH", "LOW", "CLOSE", "VOLUME" };
                string text = "";
                foreach (string n in names)
                {
                    double[] s = dp[n];
                    if (s == null || bar >= s.Length) continue;
                    text += n + ": " + (n == "DATE" ? DateTime.FromOADate(s[bar]).ToString(IntradayChart ? "dd.MM.yyyy HH:mm" : "dd.MM.yyyy", CultureInfo.InvariantCulture) : s[bar].ToString("0.00", CultureInfo.InvariantCulture)) + "\n";
                }
                using (Font font = new Font(FontFamily.GenericSansSerif, 7.5f))
                {
                    SizeF size = g.MeasureString(text, font);
                    RectangleF box = new RectangleF(main.Rect.Left + 4, main.Rect.Top + 16, size.Width + 4, size.Height + 4);
                    g.FillRectangle(Brushes.LightYellow, box);
                    g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height);
                    g.DrawString(text, font, Brushes.Black, box.X + 2, box.Y + 2);
                }
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Render(e.Graphics, ShowCrossCursor);
            base.OnPaint(e);
        }

        /// <summary>The chart as an image, with or without the cross cursor and the drawing objects.</summary>
        public Image GetBitmap(bool WithCursor, bool WithObjects)
        {
            Bitmap b = new Bitmap(Math.Max(1, Width), Math.Max(1, Height));
            using (Graphics g = Graphics.FromImage(b))
            {
                Render(g, WithCursor);
                if (WithObjects) base.OnPaint(new PaintEventArgs(g, ClientRectangle));
            }
            return b;
        }
        #endregion

        #region Mouse
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left) IsDragging = true;
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            IsDragging = false;
            base.OnMouseUp(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            cursor = e.Location;
            base.OnMouseMove(e);
            if (AfterMouseMove != null) AfterMouseMove(this, e, chart.GetHitInfo(e.X, e.Y));
            if (ShowCrossCursor || ShowStatistic) Invalidate();
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            cursor = new Point(-1, -1);
            base.OnMouseLeave(e);
            Invalidate();
        }
        #endregion

        #region Printing
        public void SetPrintHeaderFont(string FontName, int Size, bool Bold, bool Italic, bool Underline)
        {
            FontStyle style = (Bold ? FontStyle.Bold : 0) | (Italic ? FontStyle.Italic : 0) | (Underline ? FontStyle.Underline : 0);
            printHeaderFont = new Font(FontName, Size, style);
        }

        public void SetPrintHeader(string Header) { printHeader = Header ?? ""; }

        /// <summary>Shows the print preview of the header over the chart's image.</summary>
        public void PrintPreview()
        {
            using (Image image = GetBitmap(false, true))
            using (PrintDocument doc = new PrintDocument())
            using (PrintPreviewDialog dialog = new PrintPreviewDialog())
            {
                doc.DefaultPageSettings.Landscape = true;
                doc.PrintPage += (sender, e) =>
                {
                    Rectangle m = e.MarginBounds;
                    e.Graphics.DrawString(printHeader, printHeaderFont, Brushes.Black, m.Left, m.Top);
                    float top = m.Top + printHeaderFont.GetHeight(e.Graphics) + 8;
                    float scale = Math.Min(m.Width / (float)image.Width, (m.Bottom - top) / image.Height);
                    e.Graphics.DrawImage(image, m.Left, top, image.Width * scale, image.Height * scale);
                };
                dialog.Document = doc;
                dialog.ShowDialog(FindForm());
            }
        }
        #endregion
    }
}
