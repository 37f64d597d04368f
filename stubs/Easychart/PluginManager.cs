// Stand-in for Easychart.Finance.PluginManager and FormulaHelper: loads the formula plug-ins and finds formula classes by name.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Easychart.Finance
{
    public static class PluginManager
    {
        private static readonly List<Assembly> plugins = new List<Assembly>();
        private static readonly Dictionary<string, byte[]> images = new Dictionary<string, byte[]>();
        private static Dictionary<string, Type> formulas;

        /// <summary>
        /// Loads every formula DLL in Folder; a DLL that is no .NET assembly is passed over. A DLL that FormulaSpace
        /// compiled again since it was loaded is loaded again, and its formulas take the place of the old ones.
        /// </summary>
        public static void Load(string Folder)
        {
            if (!Directory.Exists(Folder)) return;
            foreach (string file in Directory.GetFiles(Folder, "*.dll"))
            {
                try
                {
                    byte[] image = File.ReadAllBytes(file), was;
                    lock (images) if (images.TryGetValue(file, out was) && was.SequenceEqual(image)) continue;
                    Assembly a = was == null ? Assembly.LoadFrom(file) : Assembly.Load(image);
                    lock (images) images[file] = image;
                    lock (plugins) if (!plugins.Contains(a)) plugins.Add(a);
                }
                catch (BadImageFormatException) { }
            }
            formulas = null;
        }

        /// <summary>The formula class of a full name such as FML.Scanner.PSSM, without regard to case; null if none.</summary>
        internal static Type FindFormula(string FullName)
        {
            Dictionary<string, Type> map = formulas;
            if (map == null)
            {
                map = new Dictionary<string, Type>(StringComparer.OrdinalIgnoreCase);
                List<Assembly> all = new List<Assembly>(AppDomain.CurrentDomain.GetAssemblies());
                lock (plugins) all.AddRange(plugins);
                string self = typeof(FormulaBase).Assembly.GetName().Name;
                foreach (Assembly a in all)
                {
                    if (!Array.Exists(a.GetReferencedAssemblies(), r => r.Name == self)) continue;
                    Type[] types;
                    try { types = a.GetTypes(); }
                    catch (ReflectionTypeLoadException e) { types = e.Types; }
                    foreach (Type t in types)
                        if (t != null && t.IsSubclassOf(typeof(FormulaBase)) && !t.IsAbstract) map[t.FullName] = t;
                }
                formulas = map;
            }
            Type found;
            return map.TryGetValue(FullName, out found) ? found : null;
        }
    }

    public static class FormulaHelper
    {
        /// <summary>The application folder, ending in a path separator.</summary>
        public static string Root
        {
            get
            {
                string root = AppDomain.CurrentDomain.BaseDirectory;
                return root.EndsWith(Path.DirectorySeparatorChar.ToString()) ? root : root + Path.DirectorySeparatorChar;
            }
        }
    }
}
