// Stand-in for the host editor's native side: the handles of the open job (document).
using HostStandIn;

partial class Module1
{
    /// <summary>The open document; null when no job is loaded.</summary>
    internal static unsafe CGC2000Doc* Getgeager() => (CGC2000Doc*)Handles.Of(Board.Current);

    internal static unsafe CGC2000Doc* GetCurrentJob() => Getgeager();

    internal static unsafe CGC2000Doc* CodvGetgeager() => Getgeager();

    /// <summary>The board a document handle stands for (the open one when the handle is null).</summary>
    internal static unsafe Board Doc(void* p) => Handles.Get<Board>(p) ?? Board.Current;
}

namespace HostStandIn
{
    /// <summary>What the host program tells its native side about itself.</summary>
    public static class Editor
    {
        /// <summary>Handle of the editor's main window (the host program sets it).</summary>
        public static System.IntPtr MainWindow;
    }
}
