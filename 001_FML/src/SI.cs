/*
 * Computes a swing-index value for each bar from the current and previous bars' open, high, low
 * and close. R is a range term chosen from three cases and X is a price-move term. Their ratio is
 * scaled by 16 and by the larger of AA and BB.
 */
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
            FormulaData LC = REF(base.C, 1.0);
            LC.Name = "LC";
            FormulaData AA = ABS((base.H - LC));
            AA.Name = "AA";
            FormulaData BB = ABS((base.L - LC));
            BB.Name = "BB";
            FormulaData CC = ABS((base.H - REF(base.L, 1.0)));
            CC.Name = "CC";
            FormulaData DD = ABS((LC - REF(base.O, 1.0)));
            DD.Name = "DD";
            // R is the AA-led sum only when AA is strictly the largest, and the BB-led sum only
            // when BB is strictly the largest. Ties fall through to CC plus DD/4.
            FormulaData R = (Easychart.Finance.FormulaBase.IF((((AA > BB) & (AA > CC))), ((AA + (BB / 2.0)) + (DD / 4.0)), Easychart.Finance.FormulaBase.IF((((BB > CC) & (BB > AA))), ((BB + (AA / 2.0)) + (DD / 4.0)), (CC + (DD / 4.0)))));
            R.Name = "R";
            // LC cancels out, so X equals C + (C - O)/2 minus the previous open.
            FormulaData X = ((((base.C - LC) + ((base.C - base.O) / 2.0)) + LC) - REF(base.O, 1.0));
            X.Name = "X";
            FormulaData SI = (((16.0 * X) / R) * MAX(AA, BB));
            SI.Name = "SI";
            return new FormulaPackage(new FormulaData[] { SI }, "");
        }

        public override string Description =>
            "Swing Index\n";

        public override string LongName =>
            "";
    }
}
