// Stand-in for TeamViewer QuickSupport (a remote-support session can't be had here): it ends at once.
namespace TeamViewerQS
{
    static class Program
    {
        static void Main()
        {
        }
    }
}
