// Stand-in for the chart settings of Easychart.Finance: how the chart scales, draws prices and reports what the mouse is over.
namespace Easychart.Finance
{
    /// <summary>The price scale: the logarithmic kinds draw a log scale when every price is above zero.</summary>
    public enum ScaleType { Normal, Logarithm, Logarithmic, ArithmeticLogarithm, Percent }

    /// <summary>How the price series (STOCK) is drawn.</summary>
    public enum StockRenderType { Bar, Line, Candle, CandleStick }

    public enum LatestValueType { None }

    /// <summary>Where a zoom keeps the view anchored.</summary>
    public enum ZoomCenterPosition { Last, Right }

    /// <summary>The side of an area that its Y axis stands on.</summary>
    public enum AxisPos { Left, Right }

    /// <summary>What a point of the chart is over: nothing or an area (Area and htArea are one).</summary>
    public enum FormulaHitType { None, Area, htArea = Area }
}

namespace Easychart.Finance.Objects
{
    /// <summary>Where a label stands against its point.</summary>
    public enum StickAlignment { Top, Center }
}
