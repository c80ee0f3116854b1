namespace WeldeNor
{
/// <summary>
/// The bed extents of the open job (Gf.SetBedSize sets them).
/// </summary>
public class EBedExtents
{
    public static unsafe double xMin => Module1.BedXMin(Module1.Getgeager());

    public static unsafe double yMin => Module1.BedYMin(Module1.Getgeager());

    public static unsafe double xMax => Module1.BedXMax(Module1.Getgeager());

    public static unsafe double yMax => Module1.BedYMax(Module1.Getgeager());
}
}
