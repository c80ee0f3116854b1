/*
 * Declares DispProc, an internal callback that takes two strings and returns an int.
 */
namespace WeldeNor
{
    internal delegate int DispProc(string first, string second);
}
