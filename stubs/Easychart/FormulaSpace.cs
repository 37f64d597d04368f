// Stand-in for Easychart.Finance's script compiler: FormulaSpace keeps formula programs written in the formula script in an
// .fml file (XML) and compiles them, each made a FormulaBase class, into a plug-in DLL with the C# code provider (mcs under Mono).
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using Microsoft.CSharp;

namespace Easychart.Finance
{
    /// <summary>A formula in the script: Name is its class name, FullName its long name, Code its statements.</summary>
    public class FormulaProgram
    {
        public string Name = "";
        public string FullName = "";
        public string Code = "";
        public FormulaParamCollection Params = new FormulaParamCollection();
    }

    public class FormulaErrorException : Exception
    {
        /// <summary>The errors; ErrorNumber is the compiler's, such as CS0016 when the DLL cannot be written.</summary>
        public CompilerErrorCollection ces;

        public FormulaErrorException(CompilerErrorCollection ces) : base(Text(ces[0])) { this.ces = ces; }

        private static string Text(CompilerError e)
        {
            string where = string.IsNullOrEmpty(e.FileName) ? "" : Path.GetFileName(e.FileName) + " line " + e.Line + ": ";
            return where + e.ErrorNumber + " " + e.ErrorText;
        }
    }

    public class FormulaSpace
    {
        public string Namespace;
        public List<FormulaProgram> Programs = new List<FormulaProgram>();

        public FormulaSpace(string Namespace) { this.Namespace = Namespace; }

        #region The .fml file
        public static FormulaSpace Read(string FileName)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(FileName);
            FormulaSpace space = new FormulaSpace(doc.DocumentElement.GetAttribute("Namespace"));
            foreach (XmlElement e in doc.DocumentElement.SelectNodes("Program"))
            {
                FormulaProgram p = new FormulaProgram();
                p.Name = e.GetAttribute("Name");
                p.FullName = e.GetAttribute("FullName");
                foreach (XmlElement a in e.SelectNodes("Param"))
                    p.Params.Add(new FormulaParam(a.GetAttribute("Name"), a.GetAttribute("DefaultValue"), a.GetAttribute("MinValue"), a.GetAttribute("MaxValue"),
                        a.GetAttribute("Description"), (FormulaParamType)Enum.Parse(typeof(FormulaParamType), a.GetAttribute("ParamType"))));
                p.Code = e.SelectSingleNode("Code").InnerText;
                space.Programs.Add(p);
            }
            return space;
        }

        public void Write(string FileName)
        {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Indent = true;
            settings.NewLineHandling = NewLineHandling.Entitize;
            using (XmlWriter w = XmlWriter.Create(FileName, settings))
            {
                w.WriteStartElement("FormulaSpace");
                w.WriteAttributeString("Namespace", Namespace);
                foreach (FormulaProgram p in Programs)
                {
                    w.WriteStartElement("Program");
                    w.WriteAttributeString("Name", p.Name);
                    w.WriteAttributeString("FullName", p.FullName);
                    foreach (FormulaParam a in p.Params)
                    {
                        w.WriteStartElement("Param");
                        w.WriteAttributeString("Name", a.Name);
                        w.WriteAttributeString("DefaultValue", a.DefaultValue);
                        w.WriteAttributeString("MinValue", a.MinValue);
                        w.WriteAttributeString("MaxValue", a.MaxValue);
                        w.WriteAttributeString("Description", a.Description);
                        w.WriteAttributeString("ParamType", a.ParamType.ToString());
                        w.WriteEndElement();
                    }
                    w.WriteElementString("Code", p.Code);
                    w.WriteEndElement();
                }
                w.WriteEndElement();
            }
        }
        #endregion

        #region Compiling
        /// <summary>Compiles every program into the DLL FileName; FormulaErrorException holds the errors of the script or the compiler.</summary>
        public void Compile(string FileName)
        {
            CompilerParameters options = new CompilerParameters();
            options.OutputAssembly = FileName;
            options.ReferencedAssemblies.Add("System.dll");
            options.ReferencedAssemblies.Add(typeof(FormulaBase).Assembly.Location);
            CompilerResults results;
            using (CSharpCodeProvider provider = new CSharpCodeProvider())
                results = provider.CompileAssemblyFromSource(options, CSharpSource());
            CompilerErrorCollection errors = new CompilerErrorCollection();
            foreach (CompilerError e in results.Errors)
                if (!e.IsWarning) errors.Add(e);
            if (errors.Count > 0) throw new FormulaErrorException(errors);
        }

        /// <summary>Writes the C# source that Compile compiles.</summary>
        public void SaveCShartSource(string FileName) { File.WriteAllText(FileName, CSharpSource()); }

        public string CSharpSource()
        {
            StringBuilder s = new StringBuilder();
            s.AppendLine("using Easychart.Finance;");
            s.AppendLine("using Easychart.Finance.DataProvider;");
            s.AppendLine("namespace " + Namespace);
            s.AppendLine("{");
            foreach (FormulaProgram p in Programs) WriteClass(s, p);
            s.AppendLine("}");
            return s.ToString();
        }

        private static void WriteClass(StringBuilder s, FormulaProgram p)
        {
            s.AppendLine("    public class " + p.Name + " : FormulaBase");
            s.AppendLine("    {");
            foreach (FormulaParam a in p.Params)
                s.AppendLine("        public " + (a.ParamType == FormulaParamType.String ? "string " : "double ") + a.Name.ToUpperInvariant() + ";");
            s.AppendLine("        public " + p.Name + "()");
            s.AppendLine("        {");
            foreach (FormulaParam a in p.Params)
                s.AppendLine("            AddParam(" + Quote(a.Name) + ", " + Quote(a.DefaultValue) + ", " + Quote(a.MinValue) + ", " + Quote(a.MaxValue) + ", "
                    + Quote(a.Description) + ", FormulaParamType." + a.ParamType + ");");
            s.AppendLine("        }");
            s.AppendLine("        public override FormulaPackage Run(IDataProvider DP)");
            s.AppendLine("        {");
            s.AppendLine("            DataProvider = DP;");
            List<string> outputs = new List<string>();
            HashSet<string> names = new HashSet<string>();
            foreach (KeyValuePair<string, int> statement in Statements(p.Code))
            {
                string text = statement.Key;
                s.AppendLine("#line " + statement.Value + " \"" + p.Name + "\"");
                Match assign = Regex.Match(text, @"^([A-Za-z_]\w*)\s*:=(.*)$", RegexOptions.Singleline);
                if (text.StartsWith("@"))
                    s.AppendLine("            " + Translate(text.Substring(1), p, statement.Value) + ";");
                else if (assign.Success)
                {
                    string name = assign.Groups[1].Value.ToUpperInvariant();
                    s.AppendLine("            " + (names.Add(name) ? "FormulaData " : "") + name + " = " + Translate(assign.Groups[2].Value, p, statement.Value) + ";");
                    s.AppendLine("            " + name + ".Name = " + Quote(name) + ";");
                }
                else
                {
                    // An output line: an expression, then the attributes that draw it after the first comma outside brackets.
                    int comma = TopLevelComma(text);
                    string name = "NONAME" + outputs.Count;
                    s.AppendLine("            FormulaData " + name + " = " + Translate(comma < 0 ? text : text.Substring(0, comma), p, statement.Value) + ";");
                    if (comma >= 0) s.AppendLine("            " + name + ".SetAttrs(" + Quote(text.Substring(comma + 1)) + ");");
                    outputs.Add(name);
                }
            }
            s.AppendLine("#line default");
            s.AppendLine("            return new FormulaPackage(new FormulaData[] { " + string.Join(", ", outputs.ToArray()) + " }, \"\");");
            s.AppendLine("        }");
            s.AppendLine("        public override string LongName { get { return " + Quote(p.FullName) + "; } }");
            s.AppendLine("        public override string Description { get { return \"\"; } }");
            s.AppendLine("    }");
        }
        #endregion

        #region The script
        /// <summary>The statements of Code, split at semicolons outside quotes, each with the line it starts on.</summary>
        private static IEnumerable<KeyValuePair<string, int>> Statements(string Code)
        {
            int line = 1, start = 0;
            char quote = '\0';
            for (int i = 0; i <= Code.Length; i++)
            {
                char c = i < Code.Length ? Code[i] : ';';
                if (quote != '\0') { if (c == quote) quote = '\0'; }
                else if (c == '"' || c == '\'') quote = c;
                else if (c == ';')
                {
                    string text = Code.Substring(start, i - start);
                    string lead = text.Substring(0, text.Length - text.TrimStart().Length);
                    if (text.Trim() != "") yield return new KeyValuePair<string, int>(text.Trim(), line + lead.Split('\n').Length - 1);
                    line += text.Split('\n').Length - 1;
                    start = i + 1;
                }
            }
        }

        private static int TopLevelComma(string Text)
        {
            int depth = 0;
            char quote = '\0';
            for (int i = 0; i < Text.Length; i++)
            {
                char c = Text[i];
                if (quote != '\0') { if (c == quote) quote = '\0'; }
                else if (c == '"' || c == '\'') quote = c;
                else if (c == '(') depth++;
                else if (c == ')') depth--;
                else if (c == ',' && depth == 0) return i;
            }
            return -1;
        }

        private static readonly Regex Token = new Regex(
            @"\G\s*(?:""(?<formula>[^""]*)""|'(?<text>[^']*)'|\$(?<data>\w+)|(?<number>\d+\.?\d*|\.\d+)|(?<name>[A-Za-z_]\w*)|(?<op>==|!=|>=|<=|[-+*/<>&|(),]))");

        /// <summary>
        /// An expression in C#: "EMA(3)" is the output of another formula, 'x' a string, $OI a series of the data, NAN no value;
        /// names, functions and operators are those of FormulaBase and FormulaData, without regard to case.
        /// </summary>
        private static string Translate(string Expression, FormulaProgram Program, int Line)
        {
            StringBuilder s = new StringBuilder();
            string text = Expression.Trim(), previous = null;
            for (int at = 0; at < text.Length; )
            {
                Match m = Token.Match(text, at);
                if (!m.Success)
                {
                    CompilerErrorCollection errors = new CompilerErrorCollection();
                    errors.Add(new CompilerError(Program.Name, Line, 0, "FML0001", "Unexpected " + text.Substring(at).Trim()));
                    throw new FormulaErrorException(errors);
                }
                at += m.Length;
                string op = m.Groups["op"].Value;
                if (m.Groups["formula"].Success) s.Append("FML(DP, " + Quote(m.Groups["formula"].Value) + ")");
                else if (m.Groups["text"].Success) s.Append(Quote(m.Groups["text"].Value));
                else if (m.Groups["data"].Success) s.Append("ORGDATA(" + Quote(m.Groups["data"].Value.ToUpperInvariant()) + ")");
                else if (m.Groups["number"].Success) s.Append(m.Groups["number"].Value);
                else if (m.Groups["name"].Success)
                {
                    string name = m.Groups["name"].Value.ToUpperInvariant();
                    s.Append(name == "NAN" ? "double.NaN" : name == "TRUE" || name == "FALSE" ? name.ToLowerInvariant() : name);
                }
                else if (op == "(" || op == ")") s.Append(op);
                else if (op == ",") s.Append(", ");
                else if ((op == "-" || op == "+") && (previous == null || previous != "" && previous != ")")) s.Append(op);
                else s.Append(" " + op + " ");
                previous = op;
            }
            return s.ToString();
        }

        private static string Quote(string Text) { return "\"" + Text.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\""; }
        #endregion
    }
}
