using System.Runtime.InteropServices;

namespace ObdeMex
{
    /// <summary>
    /// Interface ID seen by COM clients of GCMForm, the only members they can reach.
    /// </summary>
    [Guid("68FFED4A-D58C-44F9-B48C-369477EC6657"),
    ComVisible(true)]
    public interface IGCMForm
    {
        int GetSUZSetting(int[] sAi, out int[] sAo);
        int ShowGCForm(int nType, int nTage, out string[] sA, out int[] sn);
        int ShowGCForm2(int nType, int nTage, string[] sAin, out string[] sAout, int[] nAin, out int[] nAout);
        int PrintHi(string name);
    }
}
