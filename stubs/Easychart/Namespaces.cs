// Stand-in for the Easychart.Finance.Win32 and Easychart.Finance.Indicator namespaces, which the formula files import and call nothing from.
namespace Easychart.Finance.Win32
{
    /// <summary>Keeps the namespace that the formula files import.</summary>
    public static class NamespaceMarker { }
}

namespace Easychart.Finance.Indicator
{
    /// <summary>Keeps the namespace that the formula files import.</summary>
    public static class NamespaceMarker { }
}
