namespace WeldeNor
{
    /// <summary>
    /// A tool list: an aperture list (EAList) or a drill rack (ERack). 006 holds a rack in a
    /// variable of this type (ClsLayerAct_Drill.vb:47, ClsLayerAct_Map.vb:45).
    /// </summary>
    public interface ETool
    {
    }

    public partial class EAList : ETool
    {
    }

    public partial class ERack : ETool
    {
    }
}
