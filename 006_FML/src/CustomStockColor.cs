using System.Drawing;
using Easychart.Finance.DataProvider;

namespace FML{
    /// <summary>
    /// Customized Formula of Indicator Writing Guide
    /// </summary>
    public class CustomStockColor : Easychart.Finance.FormulaBase
    {
        public CustomStockColor()
        {
        }
        /// <summary>
        /// Calculate the results
        /// </summary>
        /// <returns></returns>
        public override Easychart.Finance.FormulaPackage Run(IDataProvider DP)
        {
            DataProvider = DP;

            int count = DP.Count;

            Easychart.Finance.FormulaData f1 = MA(C, 89);
            Easychart.Finance.FormulaData f2 = FML(DP, "ATR");

            Easychart.Finance.FormulaData colorId = new Easychart.Finance.FormulaData(count);
            // Bars before index 3 keep their initial colour id. After that the id cycles 0,1,2
            // with the index.
            for (int i = 3; i < count; i++)
            {
                colorId[i] = i%3;
            }
            // Green draws every bar. Yellow and red keep only bars with id 1 or 2 and are drawn
            // over it, so green stays visible only where the id is 0.
            Easychart.Finance.FormulaData green = STOCK;
            green.SetAttrs("MonoStock,BrushGreen,ColorGreen");
            Easychart.Finance.FormulaData yellow = IF(colorId == (Easychart.Finance.FormulaData)1, STOCK, Easychart.Finance.FormulaData.EmptyAllData);
            yellow.SetAttrs("MonoStock,Brush#808000,Color#808000");
            Easychart.Finance.FormulaData red = IF(colorId == (Easychart.Finance.FormulaData)2, STOCK, Easychart.Finance.FormulaData.EmptyAllData);
            red.SetAttrs("MonoStock,BrushRed,ColorRed");

            Easychart.Finance.FormulaData g1 = DRAWTEXT(12, LOW, "Label L:{LOW}");
            g1.SetAttr( "VALIGN2");
            // The name AA must match the {AA} placeholder in the date label text.
            Easychart.Finance.FormulaData xx = C * 10;
            xx.Name = "AA";

            //3. Formula output data
            Easychart.Finance.FormulaData g2 = DRAWTEXT(IF((DATE == (Easychart.Finance.FormulaData)2030919) | ( DATE == (Easychart.Finance.FormulaData)(2030708)), 1, 0), H, "Date:{D} {AA}",xx);

            green.Name = "CLOSE";
            // Hiding the value text of the overlay series leaves a single value label, from the
            // series named CLOSE.
            yellow.ValueTextMode = Easychart.Finance.ValueTextMode.NO;
            red.ValueTextMode = Easychart.Finance.ValueTextMode.NO;
            TextInvisible = true;//"TEXTINVISIBLE";
           
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { green, yellow, red,g1,g2 });
        }
        //Add the formula's name here, this name would be showed in the application using this chart control.
        public override string LongName
        {
            get
            {
                return "Custom Formula";
            }
        }
        ///<summary>
        ///add a discription of this formula, which could be showed in the application using this chart control
        public override string Description
        {
            get
            {
                return "Formula written by C#";
            }
        }
    }
}
