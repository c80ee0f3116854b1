// Stand-in for the host program's own .NET libraries (GCApp, GCPluginLib, GCLicensor): only what
// 003's GCUserControls/frmStencilArea.cs names. Its base form StencilReportAR is a plain Form
// holding the _bAspect flag the subclass sets; the other namespaces are named only in
// frmStencilArea's usings and stay empty (nothing of GCLicensor is called: a licence check from it
// would refuse, and none is written).
namespace GCApp.GCUserControls.ReportViews
{
    public class StencilReportAR : System.Windows.Forms.Form
    {
        /// <summary>Keep the report's aspect ratio when it is sized.</summary>
        protected bool _bAspect = true;
    }
}

namespace GCApp.GCDialogs { }

namespace GCLicensor { }

namespace GCPluginLib.GCManagers { }

// Named in the same usings: 003's own handler namespace, which no file holds.
namespace CopperBalance.GCHandlers { }
