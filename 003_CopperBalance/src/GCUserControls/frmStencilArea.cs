/*
 * A StencilReportAR subclass whose only change is clearing the inherited _bAspect flag at
 * construction.
 */
using CopperBalance.GCHandlers;
using GCApp.GCDialogs;
using GCApp.GCUserControls.ReportViews;
using GCLicensor;
using GCPluginLib.GCManagers;
using Microsoft.Reporting.WinForms;
using Telerik.WinControls.UI;

namespace CopperBalance.GCUserControls {
    public class frmStencilArea : StencilReportAR {
        public frmStencilArea() {
            // Runs after the base constructor, so this overrides any value it set.
            _bAspect = false;
        }
    }
}
