namespace FML
{
    using Easychart.Finance;
    using Easychart.Finance.DataProvider;
    using System;

    public class SI : FormulaBase
    {
        public SI()
        {
        }

        public override FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            base.DataProvider = DP;
            FormulaData data = REF(base.C, 1.0);
            data.Name = "LC";
            // AA, BB and CC are the gaps from the previous close to today's high and low, and from
            // the previous low to today's high.
            FormulaData data2 = ABS((base.H - data));
            data2.Name = "AA";
            FormulaData data3 = ABS((base.L - data));
            data3.Name = "BB";
            FormulaData data4 = ABS((base.H - REF(base.L, 1.0)));
            data4.Name = "CC";
            FormulaData data5 = ABS((data - REF(base.O, 1.0)));
            data5.Name = "DD";
            // R keeps the largest of AA, BB and CC as the base. Example: AA=4, BB=1, CC=3, DD=2
            // gives 4 + 0.5 + 0.5 = 5.
            FormulaData data6 = (Easychart.Finance.FormulaBase.IF((((data2 > data3) & (data2 > data4))), ((data2 + (data3 / 2.0)) + (data5 / 4.0)), Easychart.Finance.FormulaBase.IF((((data3 > data4) & (data3 > data2))), ((data3 + (data2 / 2.0)) + (data5 / 4.0)), (data4 + (data5 / 4.0)))));
            data6.Name = "R";
            FormulaData data7 = ((((base.C - data) + ((base.C - base.O) / 2.0)) + data) - REF(base.O, 1.0));
            data7.Name = "X";
            FormulaData[] args = new FormulaData[2];
            args[0] = data2;
            args[1] = data3;
            // The swing value is 16·X/R scaled by the larger of AA and BB.
            FormulaData data8 = (((16.0 * data7) / data6) * MAX(args));
            data8.Name = "SI";
            return new FormulaPackage(new FormulaData[] { data8 }, "");
        }

        public override string Description =>
            "Swing Index\n";

        public override string LongName =>
            "";
    }
}
