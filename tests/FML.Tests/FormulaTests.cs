/*
 * Runs plugin formulas over eight hand-made price bars and checks their outputs against values
 * worked by hand. Prices builds the bars, Plugins finds the built plugin folder, and Output loads
 * that folder, then runs a Probe that asks for a formula by name and returns its first output.
 * Equal compares outputs to four decimal places and treats NaN as a value that must match.
 */
using System;
using System.IO;
using System.Reflection;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
using Xunit;

namespace FML.Tests
{
    /// <summary>Asks for another formula by name, as the formulas do with FML(DP, name).</summary>
    public class Probe : FormulaBase
    {
        /// <summary>
        /// The formula text to ask for, such as "MA(3)", or "rsi(2)[RSI]" where the bracket picks
        /// one named output.
        /// </summary>
        public string Ask = "";
        public override FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;
            return new FormulaPackage(FML(DP, Ask), "");
        }
    }

    public class FormulaTests
    {
        // Eight daily bars, Monday 1 to Wednesday 10 January 2024.
        static readonly double[] Close = { 10, 11, 12, 11, 13, 14, 13, 15 };
        static readonly double[] Volume = { 100, 100, 100, 100, 300, 100, 100, 100 };

        static CommonDataProvider Prices()
        {
            int n = Close.Length;
            double[] open = new double[n], high = new double[n], low = new double[n], date = new double[n], oi = new double[n];
            for (int i = 0; i < n; i++)
            {
                open[i] = Close[i] - 0.5;
                high[i] = Close[i] + 1;
                low[i] = Close[i] - 1;
                // Adds two extra days from the sixth bar on, so the date gap falls over a weekend.
                date[i] = new DateTime(2024, 1, 1).AddDays(i < 5 ? i : i + 2).ToOADate();
                oi[i] = 100000 + 1000 * i;
            }
            CommonDataProvider dp = new CommonDataProvider(null);
            // The columns go in as open, high, low, close, volume, date. Reading "CLOSE" back as
            // Close in the first test depends on this order.
            dp.LoadBinary(new double[][] { open, high, low, Close, Volume, date });
            // Open interest is loaded as its own named column, outside the main set of columns.
            dp.LoadBinary("OI", oi);
            return dp;
        }

        static string Plugins()
        {
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "Fendadex.slnx"))) dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar));
            return Path.Combine(dir, "out", "app", "Plugins");
        }

        static FormulaData Output(string Name)
        {
            // Plugins are loaded on every call, so each test can ask for plugin formulas whichever
            // test runs first.
            PluginManager.Load(Plugins());
            Probe p = new Probe { Ask = Name };
            return p.Run(Prices())[0];
        }

        static void Equal(double[] Expected, FormulaData Actual)
        {
            // A length mismatch fails first. Otherwise each bar is either NaN in both or equal
            // after rounding to 4 places, so 11.3333 matches 11.33333.
            Assert.Equal(Expected.Length, Actual.Length);
            for (int i = 0; i < Expected.Length; i++)
                if (double.IsNaN(Expected[i])) Assert.True(double.IsNaN(Actual[i]), "bar " + i);
                else Assert.Equal(Expected[i], Actual[i], 4);
        }

        [Fact]
        public void MovingAveragesAndWindowsGiveTheValuesWorkedByHand()
        {
            double nan = double.NaN;
            // With too few bars for a full window, MA gives NaN. Bar 3 is (11+12+11)/3 = 11.3333.
            Equal(new[] { nan, nan, 11, 11.3333, 12, 12.6667, 13.3333, 14 }, Output("MA(3)"));
            // The expected EMA starts at the first close and moves halfway each bar: 10.5 + (12 -
            // 10.5)/2 = 11.25.
            Equal(new[] { 10, 10.5, 11.25, 11.125, 12.0625, 13.03125, 13.015625, 14.0078125 }, Output("EMA(3)"));
            FormulaData c = Output("CLOSE");
            Equal(Close, c);
            Equal(new[] { nan, 10, 11, 12, 11, 13, 14, 13 }, FormulaBase.REF(c, 1));
            // At the start the window holds fewer bars, so bar 1's HHV is max(10,11) = 11.
            Equal(new double[] { 10, 11, 12, 12, 13, 14, 14, 15 }, FormulaBase.HHV(c, 3));
            Equal(new double[] { 10, 10, 10, 11, 11, 11, 13, 13 }, FormulaBase.LLV(c, 3));
            // The close rises through 12 only on bar 4; bar 2 reaches 12 without passing it.
            Equal(new double[] { 0, 0, 0, 0, 1, 0, 0, 0 }, FormulaBase.CROSS(c, 12));
        }

        [Fact]
        public void NamesTakeParametersInAddParamOrderAndPickTheOutput()
        {
            // RSI(2): gains and absolute moves smoothed by halves from bar 1: 1/1, 1/1, 0.5/1, 1.25/1.5.
            Equal(new[] { double.NaN, 100, 100, 50, 83.3333 }, Slice(Output("rsi(2)[RSI]"), 5));
            // MACD(4,2,2): EMA(C,2) - EMA(C,4) = 0, 10.6667-10.4, 11.5556-11.04.
            Equal(new[] { 0, 0.26667, 0.51556 }, Slice(Output("MACD(4,2,2)[MACD]"), 3));
            // MFI(2): money flow close x volume; bar 3 falls, bar 4 rises on volume 300: 437.5/550, 2168.75/275.
            Equal(new[] { double.NaN, 100, 100, 44.3038, 88.7468 }, Slice(Output("MFI(2)[MFI]"), 5));
            // xOpen starts at the first bar's mid-body (9.5+10)/2, then halves with the prior bar's mean price 9.875.
            Equal(new[] { 9.75, 9.8125 }, Slice(Output("xOpen"), 2));

            // Lookup gives the formula an upper-case name, and 12, the second argument, lands in
            // SHORT.
            FormulaBase macd = FormulaBase.GetFormulaByName("macd(26,12,9)");
            Assert.Equal("FML.MACD", macd.GetType().FullName);
            Assert.Equal("MACD(26,12,9)", macd.Name);
            Assert.Equal(12.0, macd.GetType().GetField("SHORT").GetValue(macd));
            // RSI's period field is N1 and its colour field C, bound by AddParam order whatever the case.
            FormulaBase rsi = FormulaBase.GetFormulaByName("RSI(9,2)");
            Assert.Equal(2.0, rsi.GetType().GetField("C").GetValue(rsi));
            Assert.Contains("COLORBLACK", rsi.Run(Prices())[0].Attrs);
            // An unknown name yields null rather than an exception.
            Assert.Null(FormulaBase.GetFormulaByName("NoSuchFormula"));
        }

        [Fact]
        public void ScannerFormulaFlagsTheBreakoutBar()
        {
            // Bar 4 rises 18% on volume 300, above 1.5 x EMA(VOL,50) = 161.8; bar 1 rises 10% on plain volume.
            PluginManager.Load(Plugins());
            // A dotted name such as "scanner.pssm" reaches a formula in a nested namespace.
            FormulaBase f = FormulaBase.GetFormulaByName("scanner.pssm");
            Assert.Equal("FML.Scanner.PSSM", f.GetType().FullName);
            FormulaPackage p = f.Run(Prices());
            // The scanner's last output is the signal, which is 1 only on bar 4.
            Equal(new double[] { 0, 0, 0, 0, 1, 0, 0, 0 }, p[p.Count - 1]);
        }

        [Fact]
        public void EveryPluginFormulaRunsOverThePrices()
        {
            PluginManager.Load(Plugins());
            int count = 0;
            foreach (string file in Directory.GetFiles(Plugins(), "*.dll"))
                foreach (Type t in Assembly.LoadFrom(file).GetTypes())
                {
                    if (!t.IsSubclassOf(typeof(FormulaBase))) continue;
                    // Each type's full name, less the "FML." prefix, must look up the same type
                    // again.
                    FormulaBase f = FormulaBase.GetFormulaByName(t.FullName.Substring("FML.".Length));
                    Assert.Equal(t.FullName, f.GetType().FullName);
                    FormulaPackage p = f.Run(Prices());
                    // Every output of every formula must hold one value per bar.
                    for (int i = 0; i < p.Count; i++) Assert.True(p[i].Length == Close.Length, t.FullName + " output " + i);
                    count++;
                }
            // Needing more than 150 formulas keeps the test from passing with nothing checked when
            // the plugin folder is empty.
            Assert.True(count > 150, count + " formulas");
        }

        static FormulaData Slice(FormulaData Data, int Length)
        {
            double[] d = new double[Length];
            // Keeps only the first Length bars, so a check can cover just the early values that
            // were worked by hand.
            Array.Copy(Data.Data, d, Length);
            return new FormulaData(d);
        }
    }
}
