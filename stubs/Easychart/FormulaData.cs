// Stand-in for Easychart.Finance.FormulaData: one value a bar, with the operators, attributes and drawing data the formulas use.
using System;
using System.Collections.Generic;

namespace Easychart.Finance
{
    public enum ValueTextMode { Both, ValueOnly, TextOnly, None, NO = None }

    /// <summary>What a drawing function asked for; Normal is a plain line.</summary>
    public enum FormulaRenderType { Normal, Stock, Icon, Text, Number, Line, PolyLine, PartLine, StickLine, FillRgn, FillArea, AxisY, TextAxisY }

    public partial class FormulaData
    {
        // The bar count of the formula being run: a number turned into a series gets this length.
        [ThreadStatic] internal static int CurrentLength;

        public double[] Data;
        public string Name = "";
        public List<string> Attrs = new List<string>();
        public bool TextVisible = true;
        public ValueTextMode ValueTextMode = ValueTextMode.Both;
        public FormulaRenderType RenderType = FormulaRenderType.Normal;
        // What the drawing function was given besides the place to draw (icon file, text, format, other series, numbers).
        public object[] RenderArgs = new object[0];

        public FormulaData(int Length) { Data = new double[Length]; }
        public FormulaData(double[] Data) { this.Data = Data; }

        public int Length { get { return Data.Length; } }

        public double this[int Index]
        {
            get { return Data[Index]; }
            set { Data[Index] = value; }
        }

        public double LASTDATA { get { return Data.Length == 0 ? double.NaN : Data[Data.Length - 1]; } }

        public static FormulaData EmptyAllData { get { return Fill(double.NaN); } }

        internal static FormulaData Fill(double Value)
        {
            FormulaData f = new FormulaData(Math.Max(CurrentLength, 1));
            for (int i = 0; i < f.Data.Length; i++) f.Data[i] = Value;
            return f;
        }

        /// <summary>The value at bar i; a one-value series stands for every bar, a shorter one gives NaN past its end.</summary>
        internal double At(int i)
        {
            if (i >= 0 && i < Data.Length) return Data[i];
            return Data.Length == 1 ? Data[0] : double.NaN;
        }

        public void SetAttrs(string Attrs)
        {
            foreach (string s in Attrs.Split(','))
                if (s.Trim() != "") this.Attrs.Add(s.Trim().ToUpperInvariant());
        }

        public void SetAttr(string Attr) { SetAttrs(Attr); }

        public static implicit operator FormulaData(double Value) { return Fill(Value); }

        internal static FormulaData Map(FormulaData a, FormulaData b, Func<double, double, double> f)
        {
            FormulaData r = new FormulaData(Math.Max(a.Length, b.Length));
            for (int i = 0; i < r.Length; i++) r.Data[i] = f(a.At(i), b.At(i));
            return r;
        }

        internal static FormulaData Map(FormulaData a, Func<double, double> f)
        {
            FormulaData r = new FormulaData(a.Length);
            for (int i = 0; i < r.Length; i++) r.Data[i] = f(a.Data[i]);
            return r;
        }

        static double Bool(bool b) { return b ? 1 : 0; }
        internal static bool True(double d) { return d != 0 && !double.IsNaN(d); }

        public static FormulaData operator +(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => x + y); }
        public static FormulaData operator -(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => x - y); }
        public static FormulaData operator *(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => x * y); }
        public static FormulaData operator /(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => x / y); }
        public static FormulaData operator -(FormulaData a) { return Map(a, x => -x); }
        public static FormulaData operator >(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x > y)); }
        public static FormulaData operator <(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x < y)); }
        public static FormulaData operator >=(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x >= y)); }
        public static FormulaData operator <=(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x <= y)); }
        public static FormulaData operator ==(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x == y)); }
        public static FormulaData operator !=(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(x != y)); }
        public static FormulaData operator &(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(True(x) && True(y))); }
        public static FormulaData operator |(FormulaData a, FormulaData b) { return Map(a, b, (x, y) => Bool(True(x) || True(y))); }

        public override bool Equals(object obj) { return ReferenceEquals(this, obj); }
        public override int GetHashCode() { return base.GetHashCode(); }
    }

    public class FormulaPackage
    {
        private readonly List<FormulaData> items = new List<FormulaData>();
        public string Text = "";

        public FormulaPackage(FormulaData[] Datas) { items.AddRange(Datas); }
        public FormulaPackage(FormulaData[] Datas, string Text) : this(Datas) { this.Text = Text; }
        public FormulaPackage(FormulaData Data, string Text) : this(new FormulaData[] { Data }, Text) { }

        public int Count { get { return items.Count; } }
        public FormulaData this[int Index] { get { return items[Index]; } }
    }
}
