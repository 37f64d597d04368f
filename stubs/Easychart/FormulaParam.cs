// Stand-in for Easychart.Finance formula parameters: FormulaParam, FormulaParamType and the parameter list of a formula.
using System.Collections.Generic;

namespace Easychart.Finance
{
    public enum FormulaParamType { Double, DOUBLE = Double, Long, String, GENERAL, DIGIT, Value }

    public class FormulaParam
    {
        public string Name;
        public string DefaultValue;
        public string MinValue;
        public string MaxValue;
        public string Description;
        public FormulaParamType ParamType;
        public string Value;

        public FormulaParam(string Name, string DefaultValue, string MinValue, string MaxValue, string Description, FormulaParamType ParamType)
        {
            this.Name = Name;
            this.DefaultValue = DefaultValue;
            this.MinValue = MinValue;
            this.MaxValue = MaxValue;
            this.Description = Description;
            this.ParamType = ParamType;
            Value = DefaultValue;
        }

        public FormulaParam(string Name, string DefaultValue, string MinValue, string MaxValue, FormulaParamType ParamType)
            : this(Name, DefaultValue, MinValue, MaxValue, "", ParamType) { }
    }

    public class FormulaParamCollection : List<FormulaParam> { }
}
