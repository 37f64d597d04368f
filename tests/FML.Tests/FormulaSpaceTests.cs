using System;
using System.IO;
using Easychart.Finance;
using Easychart.Finance.DataProvider;
using Xunit;

namespace FML.Tests
{
    public class FormulaSpaceTests
    {
        // The scripts frmDefineTSDetail writes for "EMA 3 crosses above EMA 10" to buy and "EMA 3 crosses below EMA 10" to sell,
        // in green and red with arrows: the system that 007's DISPLAY_1000, SIGNALCONT_1000 and SIGNAL_1000 were made from.
        const string Sides = "LONG:=CROSS(\"EMA(3)\",\"EMA(10)\");\r\nLONGP:=\"EMA(3)\">\"EMA(10)\";\r\n"
            + "SHORT:=CROSS(\"EMA(10)\",\"EMA(3)\");\r\nSHORTP:=\"EMA(3)\"<\"EMA(10)\";\r\n";
        const string Display = Sides + "IF(LONGP==1,STOCK,NAN),MONOSTOCK,BRUSHGREEN,COLORGREEN;\r\nIF(SHORTP==1,STOCK,NAN),MONOSTOCK,BRUSHRED,COLORRED;\r\n"
            + "@SETNAME('[Fast Trader]');\r\n@SETVALUETEXTMODE('None');\r\nLOWONEPER:=LOW-(LOW*0.005);\r\nHIGHONEPER:=HIGH+(HIGH*0.005);\r\n"
            + "DRAWICON(LONG==1,LOWONEPER,'01.gif');\r\nDRAWICON(SHORT==1,HIGHONEPER,'02.gif');\r\n";
        const string SignalCont = Sides + "TEMP:=IF(LONGP==1,1,IF(SHORTP==1,2,0));\r\nTEMP\r\n";
        const string Signal = "FINALSIGNAL:=0;\r\nFINALSIGNAL:=FINALSIGNAL+IF(LONGCROSS(\"EMA(3)\",\"EMA(10)\",1),1,0);\r\n"
            + "FINALSIGNAL:=FINALSIGNAL+IF(LONGCROSS(\"EMA(10)\",\"EMA(3)\",1),2,0);\r\nFINALSIGNAL;";

        static readonly double[] Close = { 10, 11, 12, 13, 14, 15, 14, 13, 12, 11, 10, 9, 10, 11, 12, 13, 14, 15, 16, 15 };

        static CommonDataProvider Prices()
        {
            int n = Close.Length;
            double[] open = new double[n], high = new double[n], low = new double[n], volume = new double[n], date = new double[n];
            for (int i = 0; i < n; i++)
            {
                open[i] = Close[i] - 0.5;
                high[i] = Close[i] + 1;
                low[i] = Close[i] - 1;
                volume[i] = 100;
                date[i] = new DateTime(2024, 1, 1).AddDays(i).ToOADate();
            }
            CommonDataProvider dp = new CommonDataProvider(null);
            dp.LoadBinary(new double[][] { open, high, low, Close, volume, date });
            return dp;
        }

        static string Folder()
        {
            string dir = Path.Combine(Path.GetTempPath(), "FormulaSpaceTests" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }

        static FormulaSpace Space(string Name, string Code)
        {
            FormulaSpace space = new FormulaSpace("FML");
            FormulaProgram p = new FormulaProgram();
            p.Name = Name;
            p.FullName = "Fast Trader:Two EMAs";
            p.Code = Code;
            space.Programs.Add(p);
            return space;
        }

        [Fact]
        public void TradingSystemScriptsCompileToFormulasThatMatchTheShippedOnes()
        {
            // As AddTradingSystem does, from the shipped file: each program goes into the space read from the .fml file, which is
            // compiled, written and loaded again.
            string dir = Folder(), fml = Path.Combine(dir, "UserDefinedTS.fml");
            File.Copy(Path.Combine(FormulaTests.Plugins(), "..", "..", "..", "009_IxneRen", "Plugins", "UserDefinedTS.fml"), fml);
            PluginManager.Load(FormulaTests.Plugins());
            foreach (string[] p in new[] { new[] { "DISPLAY_9000", Display }, new[] { "SIGNALCONT_9000", SignalCont }, new[] { "SIGNAL_9000", Signal } })
            {
                FormulaSpace space = FormulaSpace.Read(fml);
                space.Programs.Add(Space(p[0], p[1]).Programs[0]);
                space.Compile(Path.Combine(dir, "UserDefinedTS.dll"));
                space.Write(fml);
                PluginManager.Load(dir);
                Assert.NotNull(FormulaBase.GetFormulaByName(p[0]));
            }
            Assert.Equal(Display, FormulaSpace.Read(fml).Programs[0].Code);

            foreach (string name in new[] { "DISPLAY_", "SIGNALCONT_", "SIGNAL_" })
            {
                FormulaPackage made = FormulaBase.GetFormulaByName(name + "9000").Run(Prices());
                FormulaPackage shipped = FormulaBase.GetFormulaByName(name + "1000").Run(Prices());
                for (int i = 0; i < shipped.Count; i++)
                {
                    Assert.Equal(shipped[i].Data, made[i].Data);
                    Assert.Equal(shipped[i].Attrs, made[i].Attrs);
                }
            }
            Assert.Equal("01.gif", FormulaBase.GetFormulaByName("DISPLAY_9000").Run(Prices())[2].RenderArgs[0]);
            FormulaData signal = FormulaBase.GetFormulaByName("SIGNAL_9000").Run(Prices())[0];
            Assert.Contains(1.0, signal.Data);
            Assert.Contains(2.0, signal.Data);
        }

        [Fact]
        public void ScriptErrorsRaiseFormulaErrorException()
        {
            string dir = Folder();
            FormulaErrorException e = Assert.Throws<FormulaErrorException>(() => Space("BAD_9000", "A:=CROS(\"EMA(3)\",1);").Compile(Path.Combine(dir, "Bad.dll")));
            Assert.Equal("CS0103", e.ces[0].ErrorNumber);
            Assert.Contains("BAD_9000 line 1", e.Message);
            e = Assert.Throws<FormulaErrorException>(() => Space("BAD_9001", "A:=1;\r\nB:=A # 2;").Compile(Path.Combine(dir, "Bad.dll")));
            Assert.Contains("BAD_9001 line 2", e.Message);
            // AddTradingSystem tells the user to try again when the DLL cannot be written.
            e = Assert.Throws<FormulaErrorException>(() => Space("OK_9000", "1;").Compile(Path.Combine(dir, "missing", "Ok.dll")));
            Assert.Equal("CS0016", e.ces[0].ErrorNumber);
        }
    }
}
