/*
 * Defines a set of chart formulas, each a subclass of Easychart.Finance.FormulaBase that registers
 * its tunable parameters in its constructor and builds its output in Run. Every Run first stores
 * the given provider in DataProvider. It then combines price series such as CLOSE, H, L and VOL
 * with the base class's functions into FormulaData series, and names or styles them with Name,
 * SetAttrs, SETNAME and SETTEXTVISIBLE. It returns the chosen series in a FormulaPackage. Most
 * parameters share their name with a public field such as N, and MJ and CB reuse other formulas by
 * expression string through FML against the same provider.
 */
using System;

namespace FML
{
    public class STD : Easychart.Finance.FormulaBase { 
        /// <summary>
        /// Period used by Run; it carries the same name as the N parameter registered in the
        /// constructor.
        /// </summary>
        public  double   N;
        public  STD()
        {
            // Registers N as a Long parameter with the strings 26, 2 and 100.
            AddParam("N", "26", "2", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        { 
            // DataProvider is assigned before CLOSE or any other series is read, an order every
            // Run in this file keeps.
            this.DataProvider=DP;         
            // STD(CLOSE, N) calls the inherited function, not this class's constructor, which
            // cannot be invoked by name; EMA and MA below resolve their calls the same way.
            Easychart.Finance.FormulaData O = STD(CLOSE, N);
            
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName
        {
            get { return "STD"; }
        }
        public override string Description
        {
            get { return "STD"; }
        }
    }
    public class VHF : Easychart.Finance.FormulaBase { 
        //Vertical Horizontal Filter (VHF) was created by Adam White to identify trending and ranging markets. VHF measures the level of trend activity, similar to ADX in the Directional Movement System. Trend indicators can then be employed in trending markets and momentum indicators in ranging markets.\n\nVary the number of periods in the Vertical Horizontal Filter to suit different time frames. White originally recommended 28 days but now prefers an 18-day window smoothed with a 6-day moving average.\n
        
        public  double   N;
        public  VHF()
        { 
            // Registers N with the strings 28, 3 and 100, so the default look-back is 28 bars.
            AddParam("N", "28", "3", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            // Divides the highest-minus-lowest close over N bars by the sum of absolute bar-to-bar
            // close changes over the same N bars. With N = 3 and closes 10, 12, 11, 13, the last
            // three span 13 - 11 = 2 and the changes sum to 2 + 1 + 2 = 5, giving 0.4. When closes
            // never move within the window, the divisor is zero.
            Easychart.Finance.FormulaData O = (HHV(CLOSE, N) - LLV(CLOSE, N)) / SUM(ABS(CLOSE - REF(CLOSE, 1)), N);Easychart.Finance.FormulaData[] ro = new Easychart.Finance.FormulaData[] { O };
            return new Easychart.Finance.FormulaPackage(ro, "");
        }
        public override string LongName
        {
            get { return "Vertical Horizontal Filter"; }
        }
        public override string Description
        {
            get { return "Vertical Horizontal Filter (VHF) was created by Adam White to identify trending and ranging markets. VHF measures the level of trend activity, similar to ADX in the Directional Movement System. Trend indicators can then be employed in trending markets and momentum indicators in ranging markets.\n\nVary the number of periods in the Vertical Horizontal Filter to suit different time frames. White originally recommended 28 days but now prefers an 18-day window smoothed with a 6-day moving average.\n"; }
        }
    }
    public class WAD : Easychart.Finance.FormulaBase { 
        //A price indicator attempting to assess the accumulation or distribution of securities.
        
        public  WAD()
        {
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            // An up close contributes close minus the lower of the previous close and the low. A
            // down close contributes close minus the higher of the previous close and the high,
            // and an unchanged close contributes 0. These terms go to SUM with a period of 0.
            // Example: previous close 10, low 9.5 and close 11 give 1.5, while previous close 10,
            // high 10.5 and close 9 give -1.5.
            Easychart.Finance.FormulaData O = SUM(IF(CLOSE > REF(CLOSE, 1), CLOSE - MIN(REF(CLOSE, 1), LOW), IF(CLOSE < REF(CLOSE, 1), CLOSE - MAX(REF(CLOSE, 1), HIGH), 0)), 0);Easychart.Finance.FormulaData[] ro = new Easychart.Finance.FormulaData[] { O };
            return new Easychart.Finance.FormulaPackage(ro, "");
        }
        public override string LongName{get{return "William's Accumulation/Distribution";}}
        public override string Description{get{return "A price indicator attempting to assess the accumulation or distribution of securities.";}}
    }
    public class ZigLabel : Easychart.Finance.FormulaBase { 
        public double N;
        public ZigLabel()
        {
            AddParam("N", "6", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            // Prints the high, with two decimals from the f2 format, on the bars that FINDPEAK(N)
            // marks, using the Label3 style.
            Easychart.Finance.FormulaData O = DRAWNUMBER(FINDPEAK(N), H, H, "f2");O.SetAttrs("Label3");
            // base.L is needed because inside its own initializer the name L already means this
            // local, so plain L would not reach the inherited low series; troughs are labelled at
            // the low with Valign2.
            Easychart.Finance.FormulaData L = DRAWNUMBER(FINDTROUGH(N),base.L,base.L,"f2");L.SetAttrs("Label3,Valign2");
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O,L }, "");
        }
        public override string LongName { get { return "Zig Zag Label"; } }
        public override string Description { get { return ""; } }
    }

    public class Fibonnaci : Easychart.Finance.FormulaBase { 
        public double N;
         
        public Fibonnaci()
        {
            AddParam("N", "100", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            Easychart.Finance.FormulaData O = HHV(H, N) ;O.Name="A";
            // base.L is used for the same reason as in ZigLabel: the local being declared is also
            // named L.
            Easychart.Finance.FormulaData L = LLV(base.L, N) ;L.Name="B";

            // BACKSET(ISLASTBAR, N) is multiplied by the last HHV value, so HH carries that final
            // N-bar high wherever the BACKSET series is 1 and is zero where it is 0; LL does the
            // same with the last LLV value.
            Easychart.Finance.FormulaData O1 = BACKSET(ISLASTBAR, N) * O.LASTDATA;O1.Name = "HH"; O1.SetAttrs("Width2");
            Easychart.Finance.FormulaData L2 = BACKSET(ISLASTBAR, N) * L.LASTDATA;L2.Name = "LL"; L2.SetAttrs("Width2");
            
            Easychart.Finance.FormulaData Height = O1-L2; Height.Name = "Height";
            // Each level sits a fixed fraction of the range above LL: with HH 120 and LL 100,
            // Height is 20, and A1, A2 and A3 come to 107.64, 110 and 112.36.
            Easychart.Finance.FormulaData Line1 = L2+ Height*(0.382); Line1.Name = "A1";   
            Easychart.Finance.FormulaData Line2 = L2+ Height*(0.5); Line2.Name = "A2";   
            Easychart.Finance.FormulaData Line3 = L2+ Height*(0.618); Line3.Name = "A3";   

            
            
            // Hides the text of the five returned lines; A, B and Height are working values and
            // are not returned.
            SETTEXTVISIBLE(O1, false);
            SETTEXTVISIBLE(L2, false); 
            SETTEXTVISIBLE(Line1, false); 
            SETTEXTVISIBLE(Line2, false); 
            SETTEXTVISIBLE(Line3, false); 
            
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] {O1,L2,Line1,Line2,Line3}, "");
        }
        public override string LongName { get { return "Fibonnaci"; } }
        public override string Description { get { return ""; } }


 

    }
    public class LinRegr : Easychart.Finance.FormulaBase { 
        public double N;
        public double P;
        public LinRegr()
        { 
            AddParam("N", "14", "1", "1000", "", Easychart.Finance.FormulaParamType.Long);
            // P is a percentage registered with the strings 100, 0 and 100, and Run divides it by
            // 100.
            AddParam("P", "100", "0", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            // O is the LR line of the close over N bars, and Dist is how far each close lies from
            // it, positive above and negative below.
            Easychart.Finance.FormulaData O = LR(C, N); O.Name = "A";
            Easychart.Finance.FormulaData A = C-O ;  A.Name = "Dist";

            // M is the largest distance on either side, the greater of MAXVALUE of Dist and the
            // absolute MINVALUE, scaled by P percent. If Dist runs from -3 to 5, M is 5 with P =
            // 100 and 2.5 with P = 50, while P = 0 puts both bands on the line.
            Easychart.Finance.FormulaData M = (MAX(MAXVALUE(A), ABS(MINVALUE(A))) * P / 100); M.Name = "M";

            Easychart.Finance.FormulaData Upper = O + M; Upper.Name = "Upper";
            Easychart.Finance.FormulaData Lower = O - M; Lower.Name = "Lower";

            Easychart.Finance.FormulaData Main = O;

            // Clears the regression line's name and hides the text of the two bands.
            this.SETNAME(O, "");

            this.SETTEXTVISIBLE(Upper , false);
            this.SETTEXTVISIBLE(Lower , false);
            
            // The bands come first in the package and the middle line, held in Main, comes last.
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { Upper, Lower,Main }, "");
        }
        public override string LongName { get { return "Linear Regression Channels"; } }
        public override string Description { get { return ""; } }
    }
    public class RawData : Easychart.Finance.FormulaBase { 
        /// <summary>
        /// Name of the series requested from the provider; the string parameter registered below is
        /// spelled DataName.
        /// </summary>
        public  string   DATANAME = "";
        public  RawData()
        {
            AddParam("DataName", "0", "0", "0", "", Easychart.Finance.FormulaParamType.String);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            this.DataProvider = DP;           
            // ORGDATA takes the series stored under DATANAME, and SETNAME labels the output with
            // that same string.
            Easychart.Finance.FormulaData O=ORGDATA(DATANAME);O.Name = "O";
            SETNAME(O, DATANAME);
            // This overload takes no series, unlike the two-argument SETTEXTVISIBLE calls in the
            // other Run methods.
            this.SETTEXTVISIBLE(false);
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName { get { return "Provide raw data from data provider"; } }
        public override string Description { get { return ""; } }
    }
    public class ZigW : Easychart.Finance.FormulaBase { 
        public double N;
        public ZigW()
        {
            AddParam("N", "10", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
             

            // ZIG(N) is the zigzag line itself, drawn at double width.
            Easychart.Finance.FormulaData ZigW = ZIG(N);  ZigW.SetAttrs("Width2"); 

            Easychart.Finance.FormulaData A = FINDPEAK(N) ;A.Name = "A";
            Easychart.Finance.FormulaData B = FINDTROUGH(N) ;B.Name = "B"; 
            // TOVALUE combines the peak and trough markers with H and L and the factor 0.5; these
            // values, with ZIGP(N) below, are only inputs to the number labels.
            Easychart.Finance.FormulaData A1= TOVALUE(A,H,0.5);A1.Name = "A1";
            Easychart.Finance.FormulaData B1 = TOVALUE(B, L, 0.5); B1.Name = "A2"; 
            
            // Dashed polylines join the highs at peaks and the lows at troughs.
            Easychart.Finance.FormulaData AD = POLYLINE(A, H) ; AD.SetAttrs("StyleDash");
            Easychart.Finance.FormulaData BD=POLYLINE(B,L);BD.SetAttrs("StyleDash,SameColor");

            Easychart.Finance.FormulaData A3=ZIGP(N);A3.Name="A3";

            // Each label passes A1 or A2 as both its first and second argument and A3, the ZIGP(N)
            // series, as the number, formatted with three decimals.
            Easychart.Finance.FormulaData I1 = DRAWNUMBER(A1, A1, A3, "f3");I1.SetAttrs("Label3,VAlign0");
            Easychart.Finance.FormulaData I2 = DRAWNUMBER(B1, B1, A3, "f3"); I2.SetAttrs("Label3,VAlign0");
            
            // Only the zigzag, the two dashed lines and the two label series are returned.
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] {ZigW,AD,BD,I1,I2}, "");
        }
        public override string LongName { get { return "Zig /w retracements"; } }
        public override string Description { get { return ""; } }
 

    }
    public class ZigSR : Easychart.Finance.FormulaBase { 
        public double N;
        public ZigSR()
        {
            AddParam("N", "10", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;

            // PEAK(N) and PEAK(N, 2) give the latest and the previous peak values, and the
            // PEAKBARS calls below give the matching bar counts used as x positions.
            Easychart.Finance.FormulaData HI1 = PEAK(N); HI1.Name = "A1";
            Easychart.Finance.FormulaData HI2 = PEAK(N,2); HI2.Name = "A2";
            Easychart.Finance.FormulaData H1 = PEAKBARS(N); H1.Name = "B1";
            Easychart.Finance.FormulaData H2 = PEAKBARS(N,2); H2.Name = "B2";
            // Only the LASTDATA of each series is used, so a single line is drawn from the earlier
            // peak (H2, HI2) to the later one (H1, HI1) as of the final bar.
            Easychart.Finance.FormulaData HL =DRAWLINE(H2.LASTDATA, HI2.LASTDATA, H1.LASTDATA, HI1.LASTDATA, 1);

            // The earlier peak's text adds the [UP] tag to the template that the later peak uses.
            Easychart.Finance.FormulaData HT1 = DRAWTEXT(H2.LASTDATA, HI2.LASTDATA, "{HIGH} +hi[UP]"); HT1.SetAttrs("SameColor");
            Easychart.Finance.FormulaData HT2 = DRAWTEXT(H1.LASTDATA, HI1.LASTDATA, "{HIGH} +hi"); HT2.SetAttrs("SameColor");

            Easychart.Finance.FormulaData LOW1 = TROUGH(N) ; LOW1.Name = "D1";
            Easychart.Finance.FormulaData LOW2 = TROUGH(N,2); LOW2.Name = "D2";
            Easychart.Finance.FormulaData L1 = TROUGHBARS(N); L1.Name = "E1";
            Easychart.Finance.FormulaData L2 = TROUGHBARS(N,2); L2.Name = "E2";

            // The trough side mirrors the peak side with TROUGH and TROUGHBARS, and its texts
            // carry VAlign2.
            Easychart.Finance.FormulaData LL = DRAWLINE(L2.LASTDATA, LOW2.LASTDATA, L1.LASTDATA, LOW1.LASTDATA, 1);LL.SetAttrs("SameColor");
            Easychart.Finance.FormulaData LT1 = DRAWTEXT(L2.LASTDATA, LOW2.LASTDATA, "{LOW} +lo[up channel]"); LT1.SetAttrs("VAlign2,SameColor");
            Easychart.Finance.FormulaData LT2 = DRAWTEXT(L1.LASTDATA, LOW1.LASTDATA, "{LOW} +lo[b/o retest]"); LT2.SetAttrs("VAlign2,SameColor");

            // Only the drawn lines and texts are returned; the peak and trough series exist to
            // supply their coordinates.
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { HL,HT1,HT2,LL,LT1,LT2 }, "");
        
        }
        
        public override string LongName { get { return "Zig support and resistance"; } }
        public override string Description { get { return ""; } }


     
    }
    public class ZigIcon : Easychart.Finance.FormulaBase {
        public double N;

        public ZigIcon()
        { 
            AddParam("N", "6", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        } 

        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;     
            
            // dn.gif is placed at the high on bars that FINDPEAK(N) flags, with the Top attribute.
            Easychart.Finance.FormulaData O = DRAWICON(FINDPEAK(N), H, "dn.gif") ;O.SetAttrs("Top");
            

            // up.gif marks troughs at the low with Bottom; base.L avoids the local L, as in
            // ZigLabel.
            Easychart.Finance.FormulaData L = DRAWICON(FINDTROUGH(N),base.L,"up.gif");L.SetAttrs("Bottom");

            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] {O, L}, "");
        }
        public override string LongName { get { return "Draw buy sell Icon according Zig"; } }
        public override string Description { get { return ""; } }
    }
    public class HL : Easychart.Finance.FormulaBase { 
        public  double   N;
        public  HL()
        {
            AddParam("N", "0", "1", "20000", "", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
             
            // The double N converts implicitly to a FormulaData, so the output is the constant N.
            Easychart.Finance.FormulaData O = N ;

            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName { get { return "Horizon Line"; } }
        public override string Description { get { return ""; } }
    }
    public class EMA : Easychart.Finance.FormulaBase {
        public double N;
        public EMA()
        {
            // Here the fifth argument carries the text Period, where most other formulas pass an
            // empty string.
            AddParam("N", "12", "1", "1000", "Period", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP) { 
            this.DataProvider=DP;
            Easychart.Finance.FormulaData O = EMA(C, N) ;
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] {O}, "");
        }
        public override string LongName { get { return "EMA"; } }
        public override string Description { get { return ""; } }
    }
    public class MA : Easychart.Finance.FormulaBase {
        public double N;
        public MA() 
        { 
            AddParam("N", "12", "1", "1000", "Period", Easychart.Finance.FormulaParamType.Long);
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
            
            this.DataProvider =DP;
            Easychart.Finance.FormulaData O=MA(C,N) ;
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName { get { return "MA"; } }
        public override string Description { get { return ""; } }
    }
    public class MAIN : Easychart.Finance.FormulaBase { 
        public   MAIN()
        {
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
            this.DataProvider=DP;
            // STOCK is the main price series, and both its text and the formula name are hidden.
            Easychart.Finance.FormulaData O=STOCK; O.Name = "M";
            this.SETTEXTVISIBLE(O, false);
            this.SETNAME("");
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[]{O}, "");
        }
        public override string LongName { get { return "Main View"; } }
        public override string Description { get { return "@SetName(StkLabel);\nM:STOCK;\n@SetName(StkLabel);\n@SetTextVisible(false);\n@SetTextVisible(M,false);\n"; } }
    }
    
    public class VOL : Easychart.Finance.FormulaBase {
        public VOL()
        { 
        }
        public override  Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP){
            this.DataProvider=DP;
            // Volume is drawn with the VOLSTICK attribute and is the only series returned.
            Easychart.Finance.FormulaData O=VOL; O.SetAttrs("VOLSTICK");
            Easychart.Finance.FormulaData L = MA(VOL, 60); L.Name = "VMA60";
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[]{O}, "");
        }
        public override string LongName { get { return "Volumn View"; } }
        public override string Description { get { return ""; } }
    }

    public class DotLine : Easychart.Finance.FormulaBase {
        public double  N;
        public DotLine()
        {
            // base.AddParam is the same inherited call the other constructors make without the
            // prefix; N here uses the strings 0, 0 and 20000.
            base.AddParam("N", "0", "0", "20000", "", Easychart.Finance.FormulaParamType.Long);
        }

        public override Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            this.DataProvider = DP;

            // Unlike HL, the conversion is an explicit cast, and the line is styled dashed and
            // red.
            Easychart.Finance.FormulaData O = (Easychart.Finance.FormulaData)N; O.SetAttrs("StyleDash,ColorRed");
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName { get { return "Dot Horizon Line"; } }
        public override string Description { get { return ""; } }
    }
    public class SWMA : Easychart.Finance.FormulaBase { 
        public double  N;
        public SWMA()
        {
            base.AddParam("N", "5", "1", "100", "", Easychart.Finance.FormulaParamType.Long);
        }

        public override Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            this.DataProvider = DP;

            // DMA receives N divided by ten, so the default 5 passes 0.5, and N of 1 or 100 passes
            // 0.1 or 10.
            Easychart.Finance.FormulaData O = DMA(C, N / 10);
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { O }, "");
        }
        public override string LongName { get { return "SWMA"; } }
        public override string Description { get { return ""; } }
    }
    public class MJ : Easychart.Finance.FormulaBase { 
        public   MJ()
        {
        }

        public override Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            this.DataProvider = DP;

            // A places the close within the five-bar low-to-high range as a percentage. Close 12
            // with lowest low 10 and highest high 15 gives 2 / 5 * 100 = 40, and a zero range
            // makes the divisor zero. K and D then smooth A with 3-bar MAs.
            Easychart.Finance.FormulaData A = (CLOSE - LLV(LOW, 5)) / (HHV(HIGH, 5) - LLV(LOW, 5)) * 100; A.Name = "A";
            Easychart.Finance.FormulaData K = MA(A, 3); K.Name = "K";
            Easychart.Finance.FormulaData D = MA(K, 3);D.Name = "D";
            // DIFF subtracts the 12-bar EMA of the close from the 26-bar EMA, and DEA is its 9-bar
            // EMA; both feed the LONGCROSS test below.
            Easychart.Finance.FormulaData DIFF = (EMA(CLOSE, 26) - EMA(CLOSE, 12)) ; DIFF.Name = "DIFF";
            Easychart.Finance.FormulaData DEA = EMA(DIFF, 9); DEA.Name = "DEA";


            // CNT starts at 0 and gains 1 on a bar for each of the seven conditions below that
            // holds there, so it ranges from 0 to 7.
            Easychart.Finance.FormulaData CNT = 0; CNT.Name = "CNT";

            // Name is set again after each +=, because compound assignment stores the result of
            // the + operator in CNT. FML evaluates another formula from its expression string
            // against the same DP.
            CNT += IF(LONGCROSS(FML(DP, "RSI(9)[RSI]"), FML(DP, "RSI(14)[RSI]"), 3), 1, 0);CNT.Name = "CNT";
            CNT += IF(LONGCROSS(K, D, 3), 1, 0);CNT.Name = "CNT";
            // O here is the inherited open series, since MJ declares no local O, so this condition
            // is a close above the open.
            CNT += IF(C > O, 1, 0);CNT.Name = "CNT";
            // & joins the MACD test with the DEA/DIFF LONGCROSS over 5 bars, so both must hold for
            // this point.
            CNT += IF(FML(DP, "MACD[MACD]")>0  & LONGCROSS(DEA, DIFF, 5), 1, 0);CNT.Name = "CNT";
            // Volume must reach 1.5 times its 2-bar MA.
            CNT += IF(VOL >= (MA(VOL, 2) * 1.5), 1, 0) ;CNT.Name = "CNT";
            CNT += IF(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(13)"), 3), 1, 0); CNT.Name = "CNT";
            CNT += IF(LONGCROSS(FML(DP, "EMA(5)"), FML(DP, "EMA(26)"), 3), 1, 0); CNT.Name = "CNT";

            // A bar with four conditions met gets the 01.gif icon at the close, and one with three
            // gets none; R1 returns the same CNT >= 4 test as its own series.
            Easychart.Finance.FormulaData RET = DRAWICON(CNT >= 4, CLOSE, "01.gif");
            Easychart.Finance.FormulaData R1 = CNT >= 4; 
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] { RET, R1 }, "");
        }
        public override string LongName { get { return ""; } }
        public override string Description { get { return "LONGCROSS(\"RSI(9)[RSI]\",\"RSI(14)[RSI]\",3) & LONGCROSS(K,D,3)  & C>O &  LONGCROSS(DEA,DIFF,5) & \"MACD[MACD]\" > 0 & VOL>=(EMA(VOL,50)*1.5);;\n\n"; } }
    }
    public class CB : Easychart.Finance.FormulaBase { 
        public CB()
        {
        }
        /// <summary>
        /// Run returns one condition series; the script in Description is a string that Run does
        /// not use.
        /// </summary>
        public override Easychart.Finance.FormulaPackage Run(Easychart.Finance.DataProvider.IDataProvider DP)
        {
            this.DataProvider = DP;

            // This signals on bars where close crosses the upper Bollinger band from the BB(20,2)
            // formula (AreaBB) and ISUP also holds.
            Easychart.Finance.FormulaData ret = CROSS(C, FML(DP, "AreaBB(20,2)[UPPER]")) & ISUP;
            return new Easychart.Finance.FormulaPackage(new Easychart.Finance.FormulaData[] {ret}, "");
        }
        public override string LongName { get { return "Consolidation Breakout"; } }
        public override string Description { get { return "MID :=  MA(CLOSE,20);\nU1:= MID + 2*STD(CLOSE,20);\nL1:= MID - 2*STD(CLOSE,20);\n\n\nvar1:=If(((U1-L1)<(1.75*ATR(1))) & Cross(H,U1),1,If(ATR(1) & Cross(L1,L),-1,0));\n\na:= var1=1;\nb:=Cross(MA(CLOSE,20),L);\n\nstate:=If(BarsSince(var1=1)<BarsSince(Cross(MA(CLOSE,20),L)),1,0);\nCB:state==1 & ref(state,1)==0;\n"; }
        }
    }
}
