// Stand-in for Easychart.Finance.Objects.ObjectManager and its tool panel and tree: draws new objects with the mouse on the chart,
// selects them, draws them over the chart, and writes and reads the chart's layout (indicators, sizes, skin, objects) as XML.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;
using Easychart.Finance.DataProvider;

namespace Easychart.Finance.Objects
{
    public delegate void ObjectEventHandler(object sender, BaseObject Object);
    public delegate void ToolBarButtonEventHandler(object sender, ToolBarButton Button);

    /// <summary>What the object manager draws on: a chart control.</summary>
    public interface IObjectCanvas
    {
        FormulaChart Chart { get; }
        bool Designing { get; set; }
        string AreaPercent { get; }
        string Skin { get; }
        StockRenderType StockRenderType { get; }
        Control DesignerControl { get; }
        void NeedRedraw();
    }

    /// <summary>The kind of object the next drawing makes, and the init method it runs ("Fill", "Vertical", ...).</summary>
    public class ObjectInit
    {
        public string Name = "";
        public Type ObjectType;
        public string InitMethod = "";
        /// <summary>The fourth value a caller may give, kept as given.</summary>
        public string Parameters = "";

        public ObjectInit(Type ObjectType) : this("", ObjectType, "") { }
        public ObjectInit(Type ObjectType, string InitMethod) : this("", ObjectType, InitMethod) { }
        public ObjectInit(string Name, Type ObjectType, string InitMethod) : this(Name, ObjectType, InitMethod, "") { }

        public ObjectInit(string Name, Type ObjectType, string InitMethod, string Parameters)
        {
            this.Name = Name ?? "";
            this.ObjectType = ObjectType;
            this.InitMethod = InitMethod ?? "";
            this.Parameters = Parameters ?? "";
        }
    }

    public class ObjectCollection : CollectionBase
    {
        internal event EventHandler Changed;

        public BaseObject this[int Index] { get { return (BaseObject)List[Index]; } }

        public int Add(BaseObject Object) { return List.Add(Object); }

        public void Remove(BaseObject Object) { List.Remove(Object); }

        protected override void OnInsertComplete(int Index, object Value) { if (Changed != null) Changed(this, EventArgs.Empty); }
        protected override void OnRemoveComplete(int Index, object Value) { if (Changed != null) Changed(this, EventArgs.Empty); }
        protected override void OnClearComplete() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>The objects of a chart, listed by kind.</summary>
    public class ObjectTree : TreeView
    {
        internal void ShowObjects(ObjectCollection Objects)
        {
            Nodes.Clear();
            foreach (BaseObject o in Objects) Nodes.Add(o.GetType().Name).Tag = o;
        }
    }

    /// <summary>A tool bar with a button for each kind of object; AfterButtonCreated lets the program hide buttons.</summary>
    public class ObjectToolPanel : Control
    {
        private readonly ToolBar toolBar = new ToolBar { Appearance = ToolBarAppearance.Flat, Wrappable = true, Dock = DockStyle.Fill, ButtonSize = new Size(90, 22), TextAlign = ToolBarTextAlign.Right };
        private ObjectManager manager;

        public event ToolBarButtonEventHandler AfterButtonCreated;

        /// <summary>When true, the chart leaves drawing mode after each object.</summary>
        public bool ResetAfterEachDraw { get; set; }

        public ObjectToolPanel()
        {
            Controls.Add(toolBar);
            toolBar.ButtonClick += (sender, e) =>
            {
                if (manager == null) return;
                ObjectInit init = (ObjectInit)e.Button.Tag;
                manager.ObjectType = init;
                manager.Canvas.Designing = init != null;
            };
        }

        internal void CreateButtons(ObjectManager Manager)
        {
            manager = Manager;
            toolBar.Buttons.Clear();
            object[] tools = {
                "Select", null,
                "Segment", new ObjectInit(typeof(LineObject)),
                "Arrow Line", new ObjectInit(typeof(LineObject), "InitArrowCap"),
                "Vertical Line", new ObjectInit(typeof(SingleLineObject), "Vertical"),
                "Horizonal Line", new ObjectInit(typeof(SingleLineObject), "Horizontal"),
                "Price Line", new ObjectInit(typeof(PriceLineObject)),
                "Std Error Channel", new ObjectInit(typeof(LinearRegressionObject), "InitStdErrorChannel"),
                "Fibonacci Line", new ObjectInit(typeof(FibonacciLineObject), "InitPercent"),
                "Rectangle", new ObjectInit(typeof(RectangleObject)),
                "Triangle", new ObjectInit(typeof(TriangleObject)),
                "Circle", new ObjectInit(typeof(CircleObject)),
                "Label", new ObjectInit(typeof(LabelObject), "InitLabel"),
                "Fixed Image", new ObjectInit(typeof(ImageObject), "FixedImage"),
                "CycleCounterObject", new ObjectInit(typeof(CycleCounterObject)) };
            for (int i = 0; i < tools.Length; i += 2)
            {
                ToolBarButton b = new ToolBarButton((string)tools[i]) { ToolTipText = (string)tools[i], Tag = tools[i + 1] };
                toolBar.Buttons.Add(b);
                if (AfterButtonCreated != null) AfterButtonCreated(this, b);
            }
        }
    }

    public class ObjectManager
    {
        internal readonly IObjectCanvas Canvas;
        private readonly PropertyGrid propertyGrid;
        private readonly ObjectToolPanel toolPanel;
        private readonly ObjectTree tree;
        private BaseObject creating;
        private BaseObject selectedObject;

        public ObjectCollection Objects = new ObjectCollection();
        /// <summary>The kind of object the next drawing makes, while the chart is designing.</summary>
        public ObjectInit ObjectType;
        /// <summary>When true, a new label asks for its text.</summary>
        public bool InPlaceTextEdit;
        // The chart settings the last ReadXml found.
        public string Indicators = "";
        public string AreaPercent = "";
        public string Skin;
        public StockRenderType StockRenderType = StockRenderType.Candle;

        public event ObjectEventHandler AfterSelect;
        public event ObjectEventHandler AfterCreateStart;
        public event ObjectEventHandler AfterCreateFinished;

        public ObjectManager(IObjectCanvas Canvas, PropertyGrid PropertyGrid, ObjectToolPanel ToolPanel, ObjectTree Tree)
        {
            this.Canvas = Canvas;
            propertyGrid = PropertyGrid;
            toolPanel = ToolPanel;
            tree = Tree;
            Control c = Canvas.DesignerControl;
            c.Paint += (sender, e) => Draw(e.Graphics);
            c.MouseDown += OnMouseDown;
            c.MouseMove += OnMouseMove;
            c.MouseUp += OnMouseUp;
            Objects.Changed += (sender, e) =>
            {
                if (tree != null) tree.ShowObjects(Objects);
                Canvas.NeedRedraw();
            };
            if (toolPanel != null) toolPanel.CreateButtons(this);
        }

        public BaseObject SelectedObject
        {
            get { return selectedObject; }
            set
            {
                selectedObject = value;
                if (propertyGrid != null) propertyGrid.SelectedObject = value;
                Canvas.NeedRedraw();
            }
        }

        public void AddObject(BaseObject Object) { Objects.Add(Object); }

        #region Drawing
        /// <summary>The view of the area the object stands in: its own by name, else the price area.</summary>
        private ObjectView View(BaseObject Object)
        {
            FormulaChart chart = Canvas.Chart;
            FormulaArea area = chart[Object.AreaName] ?? chart.MainArea;
            if (area == null || area.Plot.Width <= 0) return null;
            IDataProvider dp = chart.DataProvider;
            return new ObjectView { Chart = chart, Area = area, Dates = dp == null ? null : dp["DATE"] };
        }

        private void Draw(Graphics g)
        {
            foreach (BaseObject o in Objects) Draw(g, o);
            if (creating != null) Draw(g, creating);
        }

        private void Draw(Graphics g, BaseObject o)
        {
            ObjectView v = View(o);
            if (v == null) return;
            Region clip = g.Clip;
            g.SetClip(v.Area.Rect);
            o.Draw(g, v);
            if (o == selectedObject)
                foreach (ObjectPoint p in o.ControlPoints)
                {
                    PointF s = v.ToScreen(p);
                    g.FillRectangle(Brushes.Black, s.X - 3, s.Y - 3, 6, 6);
                }
            g.Clip = clip;
        }
        #endregion

        #region Mouse
        private void OnMouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;
            FormulaChart chart = Canvas.Chart;
            if (Canvas.Designing && ObjectType != null && ObjectType.ObjectType != null)
            {
                FormulaHitInfo hit = chart.GetHitInfo(e.X, e.Y);
                if (hit.Area == null) return;
                BaseObject o = (BaseObject)Activator.CreateInstance(ObjectType.ObjectType);
                o.Area = hit.Area;
                o.ObjectType = ObjectType;
                o.Init(ObjectType.InitMethod);
                ObjectView v = View(o);
                if (v == null) return;
                ObjectPoint p = v.FromScreen(e.X, e.Y);
                for (int i = 0; i < o.ControlPoints.Length; i++) o.ControlPoints[i] = p;
                creating = o;
                if (AfterCreateStart != null) AfterCreateStart(this, o);
                return;
            }
            BaseObject found = null;
            foreach (BaseObject o in Objects)
            {
                ObjectView v = View(o);
                if (v != null && o.Distance(e.Location, v) <= 4) found = o;
            }
            SelectedObject = found;
            if (AfterSelect != null) AfterSelect(this, found);
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            if (creating == null) return;
            ObjectView v = View(creating);
            ObjectPoint p = v.FromScreen(e.X, e.Y);
            ObjectPoint[] cp = creating.ControlPoints;
            if (cp.Length > 1) cp[1] = p;
            if (cp.Length > 2) cp[2] = new ObjectPoint(cp[0].X, p.Y);
            Canvas.NeedRedraw();
        }

        private void OnMouseUp(object sender, MouseEventArgs e)
        {
            if (creating == null) return;
            BaseObject o = creating;
            creating = null;
            LabelObject label = o as LabelObject;
            if (label != null && InPlaceTextEdit) label.Text = Win.InputBox.ShowInputBox("Text:", label.Text);
            Objects.Add(o);
            SelectedObject = o;
            if (AfterCreateFinished != null) AfterCreateFinished(this, o);
            if (toolPanel == null || toolPanel.ResetAfterEachDraw) Canvas.Designing = false;
        }
        #endregion

        #region Layout XML
        /// <summary>Writes the chart's formulas (as DefaultFormulas gives them), area sizes, skin, price drawing and objects.</summary>
        public void WriteXml(string FileName)
        {
            XmlDocument doc = new XmlDocument();
            XmlElement root = doc.CreateElement("Chart");
            doc.AppendChild(root);
            FormulaChart chart = Canvas.Chart;
            root.SetAttribute("Indicators", chart.AreasToString());
            root.SetAttribute("AreaPercent", Canvas.AreaPercent);
            root.SetAttribute("Skin", Canvas.Skin);
            root.SetAttribute("StockRenderType", Canvas.StockRenderType.ToString());
            foreach (BaseObject o in Objects)
            {
                XmlElement e = doc.CreateElement("Object");
                o.WriteXml(e);
                root.AppendChild(e);
            }
            doc.Save(FileName);
        }

        /// <summary>Reads a layout that WriteXml wrote: the chart settings into Indicators, AreaPercent, Skin and StockRenderType, and its objects, after the present ones unless ClearObjects.</summary>
        public void ReadXml(string FileName, bool ClearObjects)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(FileName);
            XmlElement root = doc.DocumentElement;
            Indicators = root.GetAttribute("Indicators");
            AreaPercent = root.GetAttribute("AreaPercent");
            Skin = root.GetAttribute("Skin");
            if (root.HasAttribute("StockRenderType")) StockRenderType = (StockRenderType)Enum.Parse(typeof(StockRenderType), root.GetAttribute("StockRenderType"));
            if (ClearObjects) Objects.Clear();
            foreach (XmlElement e in root.SelectNodes("Object"))
            {
                Type t = typeof(BaseObject).Assembly.GetType(e.GetAttribute("Type"));
                if (t == null || !t.IsSubclassOf(typeof(BaseObject))) continue;
                BaseObject o = (BaseObject)Activator.CreateInstance(t);
                o.ReadXml(e);
                Objects.Add(o);
            }
        }
        #endregion
    }
}
