// Stand-in for Easychart.Finance.FormulaBase: the base of every formula, with the price series, the functions and drawing
// functions the formulas call, parameters bound to public fields, and the lookup of formulas by name.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Text.RegularExpressions;
using Easychart.Finance.DataProvider;

namespace Easychart.Finance
{
    public abstract partial class FormulaBase
    {
        private IDataProvider dataProvider;
        private string nameSet;
        public FormulaParamCollection Params = new FormulaParamCollection();
        public string CreateName = "";
        public bool TextVisible = true;
        public bool TextInvisible { get { return !TextVisible; } set { TextVisible = !value; } }
        public ValueTextMode ValueTextMode = ValueTextMode.Both;

        public abstract FormulaPackage Run(IDataProvider DP);

        public virtual string LongName { get { return ""; } }
        public virtual string Description { get { return ""; } }

        public IDataProvider DataProvider
        {
            get { return dataProvider; }
            set
            {
                dataProvider = value;
                FormulaData.CurrentLength = value == null ? 0 : value.Count;
            }
        }

        /// <summary>The class name relative to namespace FML, such as MAIN or Scanner.PSSM.</summary>
        public string FormulaName
        {
            get
            {
                string n = GetType().FullName;
                return n.StartsWith("FML.") ? n.Substring(4) : n;
            }
        }

        /// <summary>The formula name with its parameter values, such as MACD(26,12,9).</summary>
        public string Name
        {
            get
            {
                if (Params.Count == 0) return FormulaName;
                List<string> values = new List<string>();
                foreach (FormulaParam p in Params) values.Add(p.Value);
                return FormulaName + "(" + string.Join(",", values.ToArray()) + ")";
            }
        }

        /// <summary>The name SETNAME gave while running, else Name.</summary>
        public string DisplayName { get { return nameSet ?? Name; } }

        public override string ToString() { return Name; }

        #region Parameters
        public void AddParam(string Name, string DefaultValue, string MinValue, string MaxValue, string Description, FormulaParamType ParamType)
        {
            FormulaParam p = new FormulaParam(Name, DefaultValue, MinValue, MaxValue, Description, ParamType);
            Params.Add(p);
            SetParam(p, DefaultValue);
        }

        public void AddParam(string Name, string DefaultValue, string MinValue, string MaxValue, string Description)
        {
            AddParam(Name, DefaultValue, MinValue, MaxValue, Description, FormulaParamType.Double);
        }

        /// <summary>Sets a parameter's value and the public field of the same name, without regard to case.</summary>
        public void SetParam(FormulaParam Param, string Value)
        {
            Param.Value = Value;
            foreach (FieldInfo f in GetType().GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (!string.Equals(f.Name, Param.Name, StringComparison.OrdinalIgnoreCase)) continue;
                if (f.FieldType == typeof(string)) f.SetValue(this, Value);
                else f.SetValue(this, Convert.ChangeType(double.Parse(Value, CultureInfo.InvariantCulture), f.FieldType));
                return;
            }
        }

        /// <summary>
        /// The formula named Name: "EMA(5)", "Scanner.PSSM" or "FML.MAIN", relative to namespace FML and without
        /// regard to case; values in brackets set the parameters in AddParam order, and an output in square brackets
        /// is passed over. Null when no loaded formula has that name.
        /// </summary>
        public static FormulaBase GetFormulaByName(string Name)
        {
            Match m = Regex.Match(Name.Trim(), @"^([^\(\[]+)(?:\(([^\)]*)\))?(?:\[[^\]]*\])?$");
            if (!m.Success) return null;
            string name = m.Groups[1].Value.Trim();
            Type t = PluginManager.FindFormula("FML." + name) ?? PluginManager.FindFormula(name);
            if (t == null) return null;
            FormulaBase f = (FormulaBase)Activator.CreateInstance(t);
            f.CreateName = Name.Trim();
            if (m.Groups[2].Success && m.Groups[2].Value.Trim() != "")
            {
                string[] values = m.Groups[2].Value.Split(',');
                for (int i = 0; i < values.Length && i < f.Params.Count; i++) f.SetParam(f.Params[i], values[i].Trim());
            }
            return f;
        }
        #endregion

        #region Names, text and attributes
        public void SETNAME(string Name) { nameSet = Name; }
        public void SETNAME(FormulaData Data, string Name) { Data.Name = Name; }
        public void SETTEXTVISIBLE(bool Visible) { TextVisible = Visible; }
        public void SETTEXTVISIBLE(FormulaData Data, bool Visible) { Data.TextVisible = Visible; }
        public void SETATTR(FormulaData Data, string Attrs) { Data.SetAttrs(Attrs); }
        public void SETVALUETEXTMODE(string Mode) { ValueTextMode = (ValueTextMode)Enum.Parse(typeof(ValueTextMode), Mode, true); }
        #endregion

        #region Price series
        private FormulaData Series(string Name)
        {
            double[] d = dataProvider == null ? null : dataProvider[Name];
            if (d == null) return FormulaData.EmptyAllData;
            FormulaData f = new FormulaData((double[])d.Clone());
            f.Name = Name;
            return f;
        }

        public FormulaData OPEN { get { return Series("OPEN"); } }
        public FormulaData O { get { return OPEN; } }
        public FormulaData HIGH { get { return Series("HIGH"); } }
        public FormulaData H { get { return HIGH; } }
        public FormulaData LOW { get { return Series("LOW"); } }
        public FormulaData L { get { return LOW; } }
        public FormulaData CLOSE { get { return Series("CLOSE"); } }
        public FormulaData C { get { return CLOSE; } }
        public FormulaData VOL { get { return Series("VOLUME"); } }
        public FormulaData V { get { return VOL; } }
        /// <summary>The bar dates as OLE Automation dates.</summary>
        public FormulaData DATE { get { return Series("DATE"); } }
        public FormulaData YEAR { get { return FormulaData.Map(DATE, d => double.IsNaN(d) ? d : DateTime.FromOADate(d).Year); } }
        public FormulaData MONTH { get { return FormulaData.Map(DATE, d => double.IsNaN(d) ? d : DateTime.FromOADate(d).Month); } }
        public FormulaData ISUP { get { return CLOSE > OPEN; } }
        public FormulaData ISDOWN { get { return CLOSE < OPEN; } }

        /// <summary>The bars as candles: the close, with open, high, low and close to draw.</summary>
        public FormulaData STOCK { get { return GETSTOCK(OPEN, CLOSE, HIGH, LOW); } }

        public FormulaData ISLASTBAR
        {
            get
            {
                FormulaData r = new FormulaData(FormulaData.CurrentLength);
                if (r.Length > 0) r.Data[r.Length - 1] = 1;
                return r;
            }
        }

        /// <summary>1 on the bars of the last bar's day.</summary>
        public FormulaData ISLASTDAY
        {
            get
            {
                FormulaData d = DATE;
                double last = Math.Floor(d.LASTDATA);
                return FormulaData.Map(d, x => Math.Floor(x) == last ? 1 : 0);
            }
        }

        /// <summary>The symbol of the data, as its data manager named it.</summary>
        public string STKLABEL
        {
            get
            {
                CommonDataProvider cdp = dataProvider as CommonDataProvider;
                return cdp == null ? "" : cdp.StockCode;
            }
        }

        /// <summary>A series of the data provider by name, such as "OI".</summary>
        public FormulaData ORGDATA(string Name) { return Series(Name); }
        #endregion

        #region Other formulas
        /// <summary>
        /// The output of another formula over DP: "Name(params)[Output]", the output picked by its name, else the
        /// first. A price series name such as CLOSE or C gives that series.
        /// </summary>
        public FormulaData FML(IDataProvider DP, string Name)
        {
            Match m = Regex.Match(Name.Trim(), @"^(.*?)(?:\[([^\]]*)\])?$");
            string output = m.Groups[2].Success ? m.Groups[2].Value : null;
            FormulaBase f = GetFormulaByName(m.Groups[1].Value);
            if (f == null)
            {
                string series = m.Groups[1].Value.Trim().ToUpperInvariant();
                int k = Array.IndexOf(new string[] { "O", "H", "L", "C", "V", "VOL" }, series);
                if (k >= 0) series = new string[] { "OPEN", "HIGH", "LOW", "CLOSE", "VOLUME", "VOLUME" }[k];
                if (DP[series] != null) return new FormulaData((double[])DP[series].Clone());
                throw new ArgumentException("No formula named " + Name);
            }
            int length = FormulaData.CurrentLength;
            try
            {
                FormulaPackage p = f.Run(DP);
                for (int i = 0; i < p.Count; i++)
                    if (output == null || string.Equals(p[i].Name, output, StringComparison.OrdinalIgnoreCase)) return p[i];
                throw new ArgumentException("Formula " + m.Groups[1].Value + " has no output " + output);
            }
            finally
            {
                FormulaData.CurrentLength = length;
            }
        }

        /// <summary>A formula over another symbol's data from the same data manager, matched to this data's dates.</summary>
        public FormulaData FML(string Stock, string Name)
        {
            CommonDataProvider cdp = dataProvider as CommonDataProvider;
            IDataProvider other = cdp == null || cdp.DataManager == null || Stock == "" ? null : cdp.DataManager[Stock];
            if (other == null) return FormulaData.EmptyAllData;
            other.DataCycle = new DataCycle(dataProvider.DataCycle.CycleBase, dataProvider.DataCycle.Repeat);
            FormulaData f = FML(other, Name);
            double[] dates = dataProvider["DATE"], otherDates = other["DATE"];
            FormulaData r = FormulaData.EmptyAllData;
            for (int i = 0, j = 0; i < r.Length; i++)
            {
                while (j + 1 < otherDates.Length && otherDates[j + 1] <= dates[i]) j++;
                if (j < otherDates.Length && otherDates[j] <= dates[i]) r.Data[i] = f.At(j);
            }
            r.Name = f.Name;
            return r;
        }
        #endregion
    }
}
