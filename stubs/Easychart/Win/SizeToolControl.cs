// Stand-in for Easychart.Finance.Win.SizeToolControl: the strip under a chart that is tied to its chart control; it draws nothing of its own.
using System.Windows.Forms;

namespace Easychart.Finance.Win
{
    public class SizeToolControl : Control
    {
        public ChartWinControl ChartControl { get; set; }
    }
}
