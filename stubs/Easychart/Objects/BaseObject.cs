// Stand-in for the drawing objects of Easychart.Finance.Objects: each keeps its points (date, price), pen and text, draws itself
// plainly over its area, and is written to and read from the layout XML.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.IO;
using System.Xml;

namespace Easychart.Finance.Objects
{
    /// <summary>A point of a drawing object: X is the date (an OLE Automation date), Y the value.</summary>
    public struct ObjectPoint
    {
        public double X;
        public double Y;

        public ObjectPoint(double X, double Y)
        {
            this.X = X;
            this.Y = Y;
        }
    }

    public class FontMapper
    {
        public Font TextFont = new Font(FontFamily.GenericSansSerif, 9);
        public SolidBrush TextBrush = new SolidBrush(Color.Black);
    }

    /// <summary>Turns object points into pixels of the area they stand in, and back.</summary>
    internal class ObjectView
    {
        public FormulaChart Chart;
        public FormulaArea Area;
        public double[] Dates;

        /// <summary>The bar (fractional, and past the last bar at the last bars' spacing) of a date.</summary>
        private double Bar(double Date)
        {
            int n = Dates == null ? 0 : Dates.Length;
            if (n == 0) return 0;
            if (n > 1 && Date > Dates[n - 1]) return n - 1 + (Date - Dates[n - 1]) / (Dates[n - 1] - Dates[n - 2]);
            int i = Array.BinarySearch(Dates, Date);
            return i >= 0 ? i : Math.Min(~i, n - 1);
        }

        public PointF ToScreen(ObjectPoint P) { return new PointF(Chart.X(Bar(P.X)), Area.Y(P.Y)); }

        public ObjectPoint FromScreen(float X, float Y)
        {
            int bar = Chart.BarAt(X);
            int n = Dates == null ? 0 : Dates.Length;
            double date = n == 0 ? 0 : bar < n ? Dates[Math.Max(bar, 0)] : n > 1 ? Dates[n - 1] + (bar - n + 1) * (Dates[n - 1] - Dates[n - 2]) : Dates[0];
            return new ObjectPoint(date, Area.ValueAt(Y));
        }
    }

    public abstract class BaseObject
    {
        private FormulaArea area;
        /// <summary>The name of the area the object stands in; the area is looked up by it after the chart rebuilds its areas.</summary>
        public string AreaName = "";
        public ObjectPoint[] ControlPoints;
        public Pen LinePen = new Pen(Color.Black, 1);
        public FontMapper ObjectFont = new FontMapper();
        public ObjectInit ObjectType;

        protected BaseObject(int Points) { ControlPoints = new ObjectPoint[Points]; }

        public FormulaArea Area
        {
            get { return area; }
            set
            {
                area = value;
                AreaName = value == null ? "" : value.Name;
            }
        }

        /// <summary>Runs the ObjectInit's InitMethod once the object is made.</summary>
        internal virtual void Init(string Method) { }

        internal abstract void Draw(Graphics g, ObjectView View);

        /// <summary>How far, in pixels, the point is from the object, for selecting it.</summary>
        internal virtual float Distance(PointF P, ObjectView View)
        {
            float best = float.MaxValue;
            for (int i = 0; i < ControlPoints.Length; i++)
            {
                PointF a = View.ToScreen(ControlPoints[i]), b = View.ToScreen(ControlPoints[(i + 1) % ControlPoints.Length]);
                best = Math.Min(best, SegmentDistance(P, a, b));
            }
            return best;
        }

        internal static float SegmentDistance(PointF P, PointF A, PointF B)
        {
            float dx = B.X - A.X, dy = B.Y - A.Y;
            float t = dx == 0 && dy == 0 ? 0 : Math.Max(0, Math.Min(1, ((P.X - A.X) * dx + (P.Y - A.Y) * dy) / (dx * dx + dy * dy)));
            float x = A.X + t * dx - P.X, y = A.Y + t * dy - P.Y;
            return (float)Math.Sqrt(x * x + y * y);
        }

        protected static string Number(double Value) { return Value.ToString("R", CultureInfo.InvariantCulture); }
        protected static double Number(string Text) { return double.Parse(Text, CultureInfo.InvariantCulture); }

        protected static RectangleF Bounds(PointF A, PointF B) { return RectangleF.FromLTRB(Math.Min(A.X, B.X), Math.Min(A.Y, B.Y), Math.Max(A.X, B.X), Math.Max(A.Y, B.Y)); }

        internal virtual void WriteXml(XmlElement e)
        {
            e.SetAttribute("Type", GetType().FullName);
            e.SetAttribute("Area", AreaName);
            if (ObjectType != null)
            {
                e.SetAttribute("Name", ObjectType.Name);
                e.SetAttribute("InitMethod", ObjectType.InitMethod);
            }
            e.SetAttribute("Color", ColorTranslator.ToHtml(LinePen.Color));
            e.SetAttribute("Width", Number(LinePen.Width));
            e.SetAttribute("DashStyle", LinePen.DashStyle.ToString());
            e.SetAttribute("Font", new FontConverter().ConvertToInvariantString(ObjectFont.TextFont));
            e.SetAttribute("TextColor", ColorTranslator.ToHtml(ObjectFont.TextBrush.Color));
            foreach (ObjectPoint p in ControlPoints)
            {
                XmlElement pe = e.OwnerDocument.CreateElement("Point");
                pe.SetAttribute("X", Number(p.X));
                pe.SetAttribute("Y", Number(p.Y));
                e.AppendChild(pe);
            }
        }

        internal virtual void ReadXml(XmlElement e)
        {
            AreaName = e.GetAttribute("Area");
            ObjectType = new ObjectInit(e.GetAttribute("Name"), GetType(), e.GetAttribute("InitMethod"));
            LinePen = new Pen(ColorTranslator.FromHtml(e.GetAttribute("Color")), (float)Number(e.GetAttribute("Width")));
            LinePen.DashStyle = (DashStyle)Enum.Parse(typeof(DashStyle), e.GetAttribute("DashStyle"));
            ObjectFont.TextFont = (Font)new FontConverter().ConvertFromInvariantString(e.GetAttribute("Font"));
            ObjectFont.TextBrush = new SolidBrush(ColorTranslator.FromHtml(e.GetAttribute("TextColor")));
            XmlNodeList points = e.SelectNodes("Point");
            for (int i = 0; i < points.Count && i < ControlPoints.Length; i++)
                ControlPoints[i] = new ObjectPoint(Number(((XmlElement)points[i]).GetAttribute("X")), Number(((XmlElement)points[i]).GetAttribute("Y")));
        }
    }

    /// <summary>A segment between two points, with an arrow head after InitArrowCap.</summary>
    public class LineObject : BaseObject
    {
        public bool ArrowCap;

        public LineObject() : base(2) { }

        public void InitArrowCap() { ArrowCap = true; }

        internal override void Init(string Method) { if (Method == "InitArrowCap") InitArrowCap(); }

        internal override void Draw(Graphics g, ObjectView View)
        {
            using (Pen pen = (Pen)LinePen.Clone())
            {
                if (ArrowCap) pen.CustomEndCap = new AdjustableArrowCap(4, 4);
                g.DrawLine(pen, View.ToScreen(ControlPoints[0]), View.ToScreen(ControlPoints[1]));
            }
        }

        internal override void WriteXml(XmlElement e)
        {
            base.WriteXml(e);
            e.SetAttribute("ArrowCap", ArrowCap.ToString());
        }

        internal override void ReadXml(XmlElement e)
        {
            base.ReadXml(e);
            ArrowCap = e.GetAttribute("ArrowCap") == bool.TrueString;
        }
    }

    /// <summary>A horizontal line across the area, or a vertical one (InitMethod "Vertical") through the whole chart.</summary>
    public class SingleLineObject : BaseObject
    {
        public SingleLineObject() : base(1) { }

        private bool Vertical { get { return ObjectType != null && ObjectType.InitMethod == "Vertical"; } }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            if (Vertical) g.DrawLine(LinePen, p.X, g.VisibleClipBounds.Top, p.X, g.VisibleClipBounds.Bottom);
            else g.DrawLine(LinePen, View.Area.Plot.Left, p.Y, View.Area.Plot.Right, p.Y);
        }

        internal override float Distance(PointF P, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            return Vertical ? Math.Abs(P.X - p.X) : Math.Abs(P.Y - p.Y);
        }
    }

    /// <summary>A horizontal line across the area with its value written at the right.</summary>
    public class PriceLineObject : BaseObject
    {
        public PriceLineObject() : base(1) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            g.DrawLine(LinePen, View.Area.Plot.Left, p.Y, View.Area.Plot.Right, p.Y);
            string text = ControlPoints[0].Y.ToString(View.Area.AxisY.Format, CultureInfo.InvariantCulture);
            g.DrawString(text, ObjectFont.TextFont, ObjectFont.TextBrush, View.Area.Plot.Right - g.MeasureString(text, ObjectFont.TextFont).Width, p.Y - ObjectFont.TextFont.GetHeight(g));
        }

        internal override float Distance(PointF P, ObjectView View) { return Math.Abs(P.Y - View.ToScreen(ControlPoints[0]).Y); }
    }

    /// <summary>Text at a point, above it (Top, raised by StickHeight pixels) or centred on it.</summary>
    public class LabelObject : BaseObject
    {
        public string Text = "Label";
        public FontMapper LabelFont = new FontMapper();
        public StickAlignment StickAlignment = StickAlignment.Top;
        public float StickHeight;

        public LabelObject() : base(1) { }

        private RectangleF TextBounds(Graphics g, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            SizeF size = g.MeasureString(Text, LabelFont.TextFont);
            float top = StickAlignment == StickAlignment.Top ? p.Y - size.Height - StickHeight : p.Y - size.Height / 2;
            return new RectangleF(p.X - size.Width / 2, top, size.Width, size.Height);
        }

        internal override void Draw(Graphics g, ObjectView View)
        {
            RectangleF r = TextBounds(g, View);
            g.DrawString(Text, LabelFont.TextFont, LabelFont.TextBrush, r.Location);
        }

        internal override float Distance(PointF P, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            return Math.Max(0, Math.Abs(P.X - p.X) - 30) + Math.Max(0, Math.Abs(P.Y - p.Y) - 15);
        }

        internal override void WriteXml(XmlElement e)
        {
            base.WriteXml(e);
            e.SetAttribute("Text", Text);
            e.SetAttribute("LabelFont", new FontConverter().ConvertToInvariantString(LabelFont.TextFont));
            e.SetAttribute("LabelColor", ColorTranslator.ToHtml(LabelFont.TextBrush.Color));
            e.SetAttribute("StickAlignment", StickAlignment.ToString());
            e.SetAttribute("StickHeight", Number(StickHeight));
        }

        internal override void ReadXml(XmlElement e)
        {
            base.ReadXml(e);
            Text = e.GetAttribute("Text");
            LabelFont.TextFont = (Font)new FontConverter().ConvertFromInvariantString(e.GetAttribute("LabelFont"));
            LabelFont.TextBrush = new SolidBrush(ColorTranslator.FromHtml(e.GetAttribute("LabelColor")));
            StickAlignment = (StickAlignment)Enum.Parse(typeof(StickAlignment), e.GetAttribute("StickAlignment"));
            StickHeight = (float)Number(e.GetAttribute("StickHeight"));
        }
    }

    /// <summary>Horizontal lines at the Split fractions of the rise from the first point to the second.</summary>
    public class FibonacciLineObject : BaseObject
    {
        public float[] Split = { 0, 0.382f, 0.5f, 0.618f, 1 };

        public FibonacciLineObject() : base(2) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF a = View.ToScreen(ControlPoints[0]), b = View.ToScreen(ControlPoints[1]);
            foreach (float s in Split)
            {
                double value = ControlPoints[0].Y + (ControlPoints[1].Y - ControlPoints[0].Y) * s;
                float y = View.Area.Y(value);
                g.DrawLine(LinePen, Math.Min(a.X, b.X), y, View.Area.Plot.Right, y);
                g.DrawString((s * 100).ToString("0.0", CultureInfo.InvariantCulture) + "% " + value.ToString(View.Area.AxisY.Format, CultureInfo.InvariantCulture),
                    ObjectFont.TextFont, ObjectFont.TextBrush, Math.Min(a.X, b.X), y - ObjectFont.TextFont.GetHeight(g));
            }
        }

        internal override void WriteXml(XmlElement e)
        {
            base.WriteXml(e);
            e.SetAttribute("Split", string.Join(";", Array.ConvertAll(Split, s => Number(s))));
        }

        internal override void ReadXml(XmlElement e)
        {
            base.ReadXml(e);
            Split = Array.ConvertAll(e.GetAttribute("Split").Split(';'), s => (float)Number(s));
        }
    }

    /// <summary>A picture from the Images folder at a point.</summary>
    public class ImageObject : BaseObject
    {
        public string ImageFile = "";

        public ImageObject() : base(1) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            string path = Path.Combine(Path.Combine(FormulaHelper.Root, "Images"), ImageFile);
            if (ImageFile != "" && File.Exists(path))
                using (Image image = Image.FromFile(path)) g.DrawImage(image, p.X - image.Width / 2f, p.Y - image.Height / 2f, image.Width, image.Height);
            else g.DrawRectangle(LinePen, p.X - 8, p.Y - 8, 16, 16);
        }

        internal override float Distance(PointF P, ObjectView View)
        {
            PointF p = View.ToScreen(ControlPoints[0]);
            return Math.Max(0, Math.Max(Math.Abs(P.X - p.X), Math.Abs(P.Y - p.Y)) - 8);
        }

        internal override void WriteXml(XmlElement e)
        {
            base.WriteXml(e);
            e.SetAttribute("ImageFile", ImageFile);
        }

        internal override void ReadXml(XmlElement e)
        {
            base.ReadXml(e);
            ImageFile = e.GetAttribute("ImageFile");
        }
    }

    /// <summary>A channel between two points; Percentage is kept with it.</summary>
    public class LinearRegressionObject : BaseObject
    {
        public double Percentage = 1;

        public LinearRegressionObject() : base(2) { }

        internal override void Draw(Graphics g, ObjectView View) { g.DrawLine(LinePen, View.ToScreen(ControlPoints[0]), View.ToScreen(ControlPoints[1])); }

        internal override void WriteXml(XmlElement e)
        {
            base.WriteXml(e);
            e.SetAttribute("Percentage", Number(Percentage));
        }

        internal override void ReadXml(XmlElement e)
        {
            base.ReadXml(e);
            Percentage = Number(e.GetAttribute("Percentage"));
        }
    }

    /// <summary>Vertical lines repeating the bar distance from the first point to the second, numbered.</summary>
    public class CycleCounterObject : BaseObject
    {
        public CycleCounterObject() : base(2) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF a = View.ToScreen(ControlPoints[0]), b = View.ToScreen(ControlPoints[1]);
            float step = Math.Abs(b.X - a.X);
            for (int k = 0; k <= 100 && a.X + k * step <= View.Area.Plot.Right; k++)
            {
                float x = a.X + k * step;
                g.DrawLine(LinePen, x, View.Area.Plot.Top, x, View.Area.Plot.Bottom);
                g.DrawString(k.ToString(), ObjectFont.TextFont, ObjectFont.TextBrush, x + 2, View.Area.Plot.Top + 2);
                if (step < 1) break;
            }
        }
    }

    /// <summary>A shape over its points; InitMethod "Fill" fills it with the pen's colour, half see-through.</summary>
    public abstract class ShapeObject : BaseObject
    {
        protected ShapeObject(int Points) : base(Points) { }

        protected bool Filled { get { return ObjectType != null && ObjectType.InitMethod == "Fill"; } }

        protected Brush FillBrush { get { return new SolidBrush(Color.FromArgb(64, LinePen.Color)); } }
    }

    public class CircleObject : ShapeObject
    {
        public CircleObject() : base(2) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            RectangleF r = Bounds(View.ToScreen(ControlPoints[0]), View.ToScreen(ControlPoints[1]));
            if (Filled) using (Brush b = FillBrush) g.FillEllipse(b, r);
            g.DrawEllipse(LinePen, r.X, r.Y, r.Width, r.Height);
        }
    }

    public class RectangleObject : ShapeObject
    {
        public RectangleObject() : base(2) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            RectangleF r = Bounds(View.ToScreen(ControlPoints[0]), View.ToScreen(ControlPoints[1]));
            if (Filled) using (Brush b = FillBrush) g.FillRectangle(b, r);
            g.DrawRectangle(LinePen, r.X, r.Y, r.Width, r.Height);
        }
    }

    public class TriangleObject : ShapeObject
    {
        public TriangleObject() : base(3) { }

        internal override void Draw(Graphics g, ObjectView View)
        {
            PointF[] p = Array.ConvertAll(ControlPoints, View.ToScreen);
            if (Filled) using (Brush b = FillBrush) g.FillPolygon(b, p);
            g.DrawPolygon(LinePen, p);
        }
    }
}
