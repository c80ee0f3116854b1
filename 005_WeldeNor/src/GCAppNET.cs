/*
 * Declares GCAPPEventProc, a callback that takes two int values and returns an int.
 */
namespace WeldeNor
{
    public delegate int GCAPPEventProc(int hwnd, int lParam);
}
