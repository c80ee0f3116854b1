namespace WeldeNor
{
/// <summary>
/// The editor's edit window (the area the graphics window shows), held by the editor.
/// </summary>
public class EEditWindow
{
    public static unsafe void Set(double dxmin, double dymin, double dxmax, double dymax)
    {
        Module1.SetEditWindow(Module1.Getgeager(), dxmin, dymin, dxmax, dymax);
    }

    /// <summary>
    /// Empty here means all four bounds are 0.0, as in ERect.SetEmpty.
    /// </summary>
    public static void SetEmpty()
    {
        Set(0.0, 0.0, 0.0, 0.0);
    }
}
}
