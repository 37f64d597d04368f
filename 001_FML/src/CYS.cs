/*
 * Builds two lines from close and volume data, CYS and ML, plus a line LO made from the literal 0,
 * and returns them in that order. VAR3 is the ratio of the 13-period EMA of VOL * C to the
 * 13-period EMA of VOL. CYS is the percent gap between EMA(CLOSE, P1) and VAR3, and ML is the EMA
 * of CYS over P2.
 */
using Easychart.Finance;
using Easychart.Finance.DataProvider;


namespace FML
{
	public class CYS : FormulaBase
	{
		public double P1;
		public double P2;
		public CYS()
		{
			AddParam("P1","4","1","15","",FormulaParamType.GENERAL);
			AddParam("P2","5","1","15","",FormulaParamType.GENERAL);
		}

		public override FormulaPackage Run(IDataProvider DP)
		{
            DataProvider = DP; //data

            FormulaData VAR1 = IF(YEAR >= 2010 & MONTH >= 2, 0, 1); VAR1.Name = "Var1";
            FormulaData VAR2 = VOL * C; VAR2.Name = "Var2";
            FormulaData VAR3 = EMA(VAR2, 13) / EMA(VOL, 13); VAR3.Name = "Var3";
            // With EMA(CLOSE, P1) = 11 and VAR3 = 10 this gives (11 - 10) / 10 * 100 = 10.
            // Multiplying by VAR1 makes CYS 0 on any bar where VAR1 is 0.
            FormulaData CYS = (EMA(CLOSE, P1) - VAR3) / VAR3 * 100 * VAR1; CYS.Name = "CYS";
            // ML is multiplied by VAR1 as well, so it is 0 on the same bars where CYS was zeroed
            // by VAR1.
            FormulaData ML = EMA(CYS, P2) * VAR1; ML.Name = "ML";

            FormulaData LO = 0; LO.Name = "LO";
            LO.SetAttrs(" POINTDOT");

            return new FormulaPackage(new FormulaData[] { CYS, ML, LO });
		}

		public override string LongName
		{
			get { return ""; }
		}

		public override string Description
		{
			get { return "This indicator shows the percentage of buyer which earn money."; }
		}
	}
}
