// Stand-in for the host editor's own dialogs that plug-ins open: the layer pick (the job's layers
// in a checked list) and the unit chooser (the host's units inch, mm, mil, micron). Plain modal
// WinForms dialogs with OK / Cancel.
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using HostStandIn;

partial class Module1
{
    /// <summary>
    /// The layer-pick dialog titled title: the job's layers in job order ("id  name"), those of group
    /// text lg ticked. OK gives the ticked layers' ids, comma-separated ("" for none); Cancel null.
    /// </summary>
    internal static unsafe string LayerPickDialog(CGC2000Doc* doc, string title, string lg)
    {
        Board b = Doc(doc);
        List<Layer> layers = LayersInJobOrder(b).ToList(), picked = LayerGroup(b, lg, out _);
        var list = new CheckedListBox { Name = "lbLayers", Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        foreach (Layer l in layers) list.Items.Add(l.Id + "  " + l.Name, picked.Contains(l));
        if (!HostDialog(title, list)) return null;
        return string.Join(",", list.CheckedIndices.Cast<int>().Select(i => layers[i].Id));
    }

    /// <summary>Shows body above OK and Cancel in a modal dialog titled title; true for OK.</summary>
    internal static bool HostDialog(string title, Control body)
    {
        using (var f = new Form { Text = title, ClientSize = new Size(280, 300), FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, StartPosition = FormStartPosition.CenterParent })
        {
            var ok = new Button { Name = "btOK", Text = "OK", DialogResult = DialogResult.OK };
            var cancel = new Button { Name = "btCancel", Text = "Cancel", DialogResult = DialogResult.Cancel };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.AddRange(new Control[] { cancel, ok });
            f.Controls.Add(body);
            f.Controls.Add(buttons);
            f.AcceptButton = ok;
            f.CancelButton = cancel;
            return f.ShowDialog() == DialogResult.OK;
        }
    }
}

namespace WeldeNor
{
    public abstract partial class Gf
    {
        /// <summary>The unit chooser, unit (GCB_UNITS) selected: OK gives the unit chosen, Cancel keeps unit.</summary>
        static int gutl_gcb_choose_units(int unit)
        {
            var list = new ListBox { Name = "lbUnits", Dock = DockStyle.Fill, IntegralHeight = false };
            list.Items.AddRange(new object[] { "inch", "mm", "mil", "micron" });
            list.SelectedIndex = unit >= 0 && unit < 4 ? unit : 0;
            return global::Module1.HostDialog("Units", list) ? list.SelectedIndex : unit;
        }
    }
}
