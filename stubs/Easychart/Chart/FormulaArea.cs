// Stand-in for Easychart.Finance.FormulaArea: one pane of the chart, holding formulas that are run on the chart's data and drawn plainly.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using Easychart.Finance.DataProvider;

namespace Easychart.Finance
{
    public partial class FormulaData
    {
        /// <summary>The formula whose run gave this series, set when an area binds.</summary>
        public FormulaBase ParentFormula;
    }

    public abstract partial class FormulaBase
    {
        /// <summary>The colour of the formula's lines on a chart; Color.Empty leaves the chart's own.</summary>
        public Color FormulaUpColor = Color.Empty;
    }

    public class FormulaAxisX
    {
        public bool Visible = true;
    }

    public class FormulaAxisY
    {
        public AxisPos AxisPos = AxisPos.Right;
        /// <summary>Labels show value / MultiplyFactor, unless AutoMultiply picks thousands or millions.</summary>
        public double MultiplyFactor = 1;
        public bool AutoMultiply = true;
        public string Format = "f2";
    }

    /// <summary>The formulas of an area; Add takes a formula name such as "EMA(13)".</summary>
    public class FormulaCollection : CollectionBase
    {
        internal Action Changed;

        public FormulaBase this[int Index] { get { return (FormulaBase)List[Index]; } }

        public int Add(FormulaBase Formula) { return List.Add(Formula); }

        public int Add(string Name)
        {
            FormulaBase f = FormulaBase.GetFormulaByName(Name);
            if (f == null) throw new ArgumentException("No formula named " + Name);
            return Add(f);
        }

        public void Remove(FormulaBase Formula) { List.Remove(Formula); }

        protected override void OnInsertComplete(int Index, object Value) { if (Changed != null) Changed(); }
        protected override void OnRemoveComplete(int Index, object Value) { if (Changed != null) Changed(); }
    }

    public class FormulaArea
    {
        static readonly Color[] Palette = { Color.Blue, Color.Red, Color.Green, Color.Magenta, Color.DarkOrange, Color.Teal, Color.Brown };

        public FormulaChart Parent;
        public string Name = "";
        public FormulaCollection Formulas = new FormulaCollection();
        public List<FormulaData> FormulaDataArray = new List<FormulaData>();
        public FormulaAxisX AxisX = new FormulaAxisX();
        public FormulaAxisY AxisY = new FormulaAxisY();
        /// <summary>Where the area was last drawn, Y axis included.</summary>
        public Rectangle Rect;
        // The plot inside Rect and its value range, from the last drawing.
        internal Rectangle Plot;
        internal double Min, Max;
        internal bool Log;
        // Set when the formulas change, until the area binds again.
        internal bool Dirty;
        /// <summary>The area's share of the chart's height, against the other areas' (AreaPercent's "1;6;1").</summary>
        internal double Weight = 1;

        public FormulaArea(FormulaChart Chart)
        {
            Parent = Chart;
            Formulas.Changed = () =>
            {
                Dirty = true;
                if (Parent != null) Parent.OnChanged(this);
            };
        }

        /// <summary>The area's Index-th formula.</summary>
        public FormulaBase this[int Index] { get { return Formulas[Index]; } }

        /// <summary>Adds a formula by name, or several joined by "#" ("RSI(9,1)#RSI(14,2)"); the first one names the area after its class, such as FML.MAIN.</summary>
        public void AddFormula(string Name)
        {
            foreach (string s in Name.Split('#')) Formulas.Add(s);
            if (this.Name == "") this.Name = Formulas[0].GetType().FullName;
        }

        /// <summary>Runs every formula on the chart's data provider; without data the area stays empty.</summary>
        public void Bind() { Bind(false); }

        /// <summary>As Bind; SkipFailing leaves out a formula that fails instead of throwing its exception.</summary>
        internal void Bind(bool SkipFailing)
        {
            List<FormulaData> datas = new List<FormulaData>();
            IDataProvider dp = Parent == null ? null : Parent.DataProvider;
            if (dp != null)
                foreach (FormulaBase f in Formulas)
                {
                    FormulaPackage p;
                    try
                    {
                        p = f.Run(dp);
                    }
                    catch (Exception)
                    {
                        if (SkipFailing) continue;
                        throw;
                    }
                    for (int i = 0; i < p.Count; i++)
                    {
                        p[i].ParentFormula = f;
                        datas.Add(p[i]);
                    }
                }
            FormulaDataArray = datas;
            Dirty = false;
        }

        /// <summary>The formula names joined by Separator, as in DefaultFormulas ("MAIN#EMA(5)").</summary>
        public string FormulaToString(char Separator) { return string.Join(Separator.ToString(), FormulaToStrings()); }

        public string[] FormulaToStrings()
        {
            string[] r = new string[Formulas.Count];
            for (int i = 0; i < r.Length; i++) r[i] = Formulas[i].Name;
            return r;
        }

        #region Drawing
        internal float Y(double Value)
        {
            double lo = Min, hi = Max, v = Value;
            if (Log) { lo = Math.Log(lo); hi = Math.Log(hi); v = Math.Log(v); }
            return (float)(Plot.Bottom - (v - lo) / (hi - lo) * Plot.Height);
        }

        internal double ValueAt(float Y)
        {
            double lo = Min, hi = Max;
            if (Log) { lo = Math.Log(lo); hi = Math.Log(hi); }
            double v = lo + (Plot.Bottom - Y) / Plot.Height * (hi - lo);
            return Log ? Math.Exp(v) : v;
        }

        static bool Finite(double d) { return !double.IsNaN(d) && !double.IsInfinity(d); }

        /// <summary>The series that set the value range of a drawn series.</summary>
        static IEnumerable<FormulaData> RangeSeries(FormulaData fd)
        {
            if (fd.RenderType == FormulaRenderType.Stock) { yield return (FormulaData)fd.RenderArgs[1]; yield return (FormulaData)fd.RenderArgs[2]; yield break; }
            yield return fd;
            foreach (object o in fd.RenderArgs) if (o is FormulaData && fd.RenderType != FormulaRenderType.Text && fd.RenderType != FormulaRenderType.Number) yield return (FormulaData)o;
        }

        /// <summary>Sets the value range of bars Start to End, logarithmic when Log is asked and every value is above zero.</summary>
        internal void Measure(int Start, int End, bool Log)
        {
            Min = double.MaxValue; Max = double.MinValue;
            foreach (FormulaData fd in FormulaDataArray)
            {
                foreach (FormulaData s in RangeSeries(fd))
                    for (int i = Start; i <= End; i++)
                    {
                        double v = s.At(i);
                        if (!Finite(v)) continue;
                        Min = Math.Min(Min, v);
                        Max = Math.Max(Max, v);
                    }
                if (fd.Attrs.Contains("VOLSTICK")) Min = Math.Min(Min, 0);
            }
            if (Min > Max) { Min = 0; Max = 1; }
            if (Min == Max) { Min -= 1; Max += 1; }
            this.Log = Log && Min > 0;
            if (!this.Log)
            {
                double pad = (Max - Min) * 0.05;
                Max += pad;
                if (Min != 0) Min -= pad;
            }
        }

        static Color ParseColor(string Text, Color Default)
        {
            if (Text.StartsWith("#"))
            {
                uint v;
                if (!uint.TryParse(Text.Substring(1), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out v)) return Default;
                return Color.FromArgb(Text.Length == 7 ? (int)(0xFF000000 | v) : (int)v);
            }
            Color c = Color.FromName(Text);
            return c.IsKnownColor ? c : Default;
        }

        /// <summary>The colour an attribute such as COLORRED, COLOR#8080C0 or BRUSH#200000C0 gives.</summary>
        static Color AttrColor(FormulaData fd, string Prefix, Color Default)
        {
            foreach (string a in fd.Attrs)
                if (a.StartsWith(Prefix) && a.Length > Prefix.Length) return ParseColor(a.Substring(Prefix.Length), Default);
            return Default;
        }

        internal string FormatValue(double Value, double Factor)
        {
            if (!Finite(Value)) return "";
            string s = (Value / Factor).ToString(AxisY.Format, CultureInfo.InvariantCulture);
            return Factor == 1e6 ? s + "M" : Factor == 1e3 ? s + "K" : s;
        }

        /// <summary>Draws the series of bars Start to End, X giving each bar's centre, and the Y axis.</summary>
        internal void Render(Graphics g, FormulaChart Chart, int Start, int End, Color Fore, string PriceLabelFormat, bool ShowValues)
        {
            float barWidth = Math.Max(1f, Chart.BarWidth * 0.6f);
            double factor = AxisY.AutoMultiply ? (Math.Max(Math.Abs(Min), Math.Abs(Max)) >= 1e7 ? 1e6 : Math.Max(Math.Abs(Min), Math.Abs(Max)) >= 1e5 ? 1e3 : 1) : AxisY.MultiplyFactor;
            if (factor == 0) factor = 1;
            using (Font font = new Font(FontFamily.GenericSansSerif, 7.5f))
            using (Pen grid = new Pen(Color.FromArgb(60, Fore)) { DashStyle = DashStyle.Dot })
            using (Brush foreBrush = new SolidBrush(Fore))
            {
                // Y axis: five labels with grid lines.
                float axisX = AxisY.AxisPos == AxisPos.Right ? Plot.Right + 3 : Rect.Left + 2;
                for (int k = 0; k <= 4; k++)
                {
                    float y = Plot.Top + Plot.Height * k / 4f;
                    g.DrawLine(grid, Plot.Left, y, Plot.Right, y);
                    g.DrawString(FormatValue(ValueAt(y), factor), font, foreBrush, axisX, Math.Max(Rect.Top, Math.Min(y - 6, Plot.Bottom - 12)));
                }
                g.DrawRectangle(Pens.Gray, Plot);

                Region clip = g.Clip;
                g.SetClip(Plot);
                List<string> titles = new List<string>();
                List<Color> titleColors = new List<Color>();
                Color last = Fore;
                for (int n = 0; n < FormulaDataArray.Count; n++)
                {
                    FormulaData fd = FormulaDataArray[n];
                    Color baseColor = fd.ParentFormula != null && fd.ParentFormula.FormulaUpColor != Color.Empty ? fd.ParentFormula.FormulaUpColor : Palette[n % Palette.Length];
                    Color color = fd.Attrs.Contains("SAMECOLOR") ? last : AttrColor(fd, "COLOR", baseColor);
                    last = color;
                    float width = fd.Attrs.Contains("WIDTH2") ? 2 : 1;
                    using (Pen pen = new Pen(color, width))
                    {
                        if (fd.Attrs.Contains("STYLEDASH")) pen.DashStyle = DashStyle.Dash;
                        RenderSeries(g, Chart, fd, pen, AttrColor(fd, "BRUSH", Color.FromArgb(48, color)), barWidth, font, Start, End);
                    }
                    // The title: the price line for the price series, else the series name and value.
                    if (fd.RenderType == FormulaRenderType.Stock && PriceLabelFormat != "")
                    {
                        string t = PriceLabelFormat;
                        string[] names = { "{OPEN}", "{HIGH}", "{LOW}", "{CLOSE}" };
                        for (int k = 0; k < 4; k++) t = t.Replace(names[k], FormatValue(((FormulaData)fd.RenderArgs[k]).At(End), 1));
                        titles.Add(t);
                        titleColors.Add(Fore);
                    }
                    else if (fd.Name != "" && fd.TextVisible && (fd.ParentFormula == null || fd.ParentFormula.TextVisible))
                    {
                        titles.Add(fd.Name + (ShowValues ? " " + FormatValue(fd.At(End), factor) : ""));
                        titleColors.Add(color);
                    }
                }
                g.Clip = clip;

                float tx = Plot.Left + 3;
                for (int k = 0; k < titles.Count; k++)
                    using (Brush b = new SolidBrush(titleColors[k]))
                    {
                        g.DrawString(titles[k], font, b, tx, Plot.Top + 2);
                        tx += g.MeasureString(titles[k], font).Width + 4;
                    }
            }
        }

        void RenderSeries(Graphics g, FormulaChart Chart, FormulaData fd, Pen pen, Color fill, float barWidth, Font font, int Start, int End)
        {
            switch (fd.RenderType)
            {
                case FormulaRenderType.Stock:
                    FormulaData o = (FormulaData)fd.RenderArgs[0], h = (FormulaData)fd.RenderArgs[1], l = (FormulaData)fd.RenderArgs[2], c = (FormulaData)fd.RenderArgs[3];
                    if (Chart.StockRenderType == StockRenderType.Line) { RenderLine(g, Chart, c, pen, Start, End); return; }
                    bool mono = fd.Attrs.Contains("MONOSTOCK");
                    using (Pen upPen = new Pen(mono ? pen.Color : Color.Green), downPen = new Pen(mono ? pen.Color : Color.Red))
                    using (Brush upBrush = new SolidBrush(upPen.Color), downBrush = new SolidBrush(downPen.Color))
                        for (int i = Start; i <= End; i++)
                        {
                            if (!Finite(fd.At(i)) || !Finite(h.At(i)) || !Finite(l.At(i))) continue;
                            float x = Chart.X(i);
                            bool up = c.At(i) >= o.At(i);
                            Pen p = up ? upPen : downPen;
                            g.DrawLine(p, x, Y(h.At(i)), x, Y(l.At(i)));
                            if (Chart.StockRenderType == StockRenderType.Bar)
                            {
                                g.DrawLine(p, x - barWidth / 2, Y(o.At(i)), x, Y(o.At(i)));
                                g.DrawLine(p, x, Y(c.At(i)), x + barWidth / 2, Y(c.At(i)));
                            }
                            else
                            {
                                float top = Y(Math.Max(o.At(i), c.At(i))), bottom = Y(Math.Min(o.At(i), c.At(i)));
                                g.FillRectangle(up ? upBrush : downBrush, x - barWidth / 2, top, barWidth, Math.Max(1, bottom - top));
                            }
                        }
                    return;
                case FormulaRenderType.StickLine:
                    for (int i = Start; i <= End; i++)
                        if (Finite(fd.At(i)) && Finite(((FormulaData)fd.RenderArgs[0]).At(i)))
                            g.DrawLine(pen, Chart.X(i), Y(fd.At(i)), Chart.X(i), Y(((FormulaData)fd.RenderArgs[0]).At(i)));
                    return;
                case FormulaRenderType.FillRgn:
                case FormulaRenderType.FillArea:
                    FormulaData a = (FormulaData)fd.RenderArgs[0];
                    FormulaData b2 = fd.RenderArgs.Length > 1 ? (FormulaData)fd.RenderArgs[1] : null;
                    bool toBottom = ReferenceEquals(b2, null);
                    using (Brush brush = new SolidBrush(fill))
                        for (int i = Start; i < End; i++)
                        {
                            if (!Finite(fd.At(i)) || !Finite(fd.At(i + 1))) continue;
                            float bottom = Plot.Bottom;
                            PointF[] quad = {
                                new PointF(Chart.X(i), Y(a.At(i))), new PointF(Chart.X(i + 1), Y(a.At(i + 1))),
                                new PointF(Chart.X(i + 1), toBottom ? bottom : Y(b2.At(i + 1))), new PointF(Chart.X(i), toBottom ? bottom : Y(b2.At(i))) };
                            g.FillPolygon(brush, quad);
                        }
                    return;
                case FormulaRenderType.Icon:
                case FormulaRenderType.Text:
                case FormulaRenderType.Number:
                    using (Brush brush = new SolidBrush(pen.Color))
                        for (int i = Start; i <= End; i++)
                        {
                            double v = fd.At(i);
                            if (!Finite(v)) continue;
                            float x = Chart.X(i), y = Y(v);
                            if (fd.RenderType == FormulaRenderType.Icon) g.FillEllipse(brush, x - 3, y - 3, 6, 6);
                            else if (fd.RenderType == FormulaRenderType.Number)
                                g.DrawString(((FormulaData)fd.RenderArgs[0]).At(i).ToString((string)fd.RenderArgs[1], CultureInfo.InvariantCulture), font, brush, x, y);
                            else
                            {
                                FormulaData value = fd.RenderArgs.Length > 1 ? (FormulaData)fd.RenderArgs[1] : fd;
                                string text = System.Text.RegularExpressions.Regex.Replace((string)fd.RenderArgs[0], @"\{[^}]*\}", value.At(i).ToString("f2", CultureInfo.InvariantCulture));
                                g.DrawString(text, font, brush, x, y);
                            }
                        }
                    return;
                case FormulaRenderType.AxisY:
                case FormulaRenderType.TextAxisY:
                    double lastValue = fd.At(fd.Length - 1);
                    if (!Finite(lastValue)) return;
                    string label = fd.RenderType == FormulaRenderType.TextAxisY ? (string)fd.RenderArgs[0] : FormatValue(lastValue, 1);
                    using (Brush brush = new SolidBrush(pen.Color)) g.DrawString(label, font, brush, Plot.Right - g.MeasureString(label, font).Width, Y(lastValue) - 6);
                    return;
                default:
                    if (fd.Attrs.Contains("VOLSTICK"))
                    {
                        using (Brush brush = new SolidBrush(pen.Color))
                            for (int i = Start; i <= End; i++)
                                if (Finite(fd.At(i)))
                                {
                                    float top = Y(Math.Max(fd.At(i), 0)), zero = Y(Math.Max(Min, 0));
                                    g.FillRectangle(brush, Chart.X(i) - barWidth / 2, top, barWidth, Math.Max(1, zero - top));
                                }
                        return;
                    }
                    RenderLine(g, Chart, fd, pen, Start, End);
                    return;
            }
        }

        void RenderLine(Graphics g, FormulaChart Chart, FormulaData fd, Pen pen, int Start, int End)
        {
            bool have = false;
            PointF prev = PointF.Empty;
            for (int i = Start; i <= End; i++)
            {
                double v = fd.At(i);
                if (!Finite(v) || (Log && v <= 0)) { have = false; continue; }
                PointF p = new PointF(Chart.X(i), Y(v));
                if (have) g.DrawLine(pen, prev, p);
                prev = p;
                have = true;
            }
        }
        #endregion
    }
}
