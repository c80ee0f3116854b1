using System;
using System.Collections.Generic;
using WeldeNor;
using WeldeNorHelper.Command;
using WeldeNorHelper.Utilities;
using WeldeNorHelper.View;

namespace WeldeNorHelper
{
    /// <summary>
    /// The helper's start: a plug-in of the host's plug-in menu whose Run offers the helper's
    /// commands and windows (FormHelperMenu) and runs the one chosen.
    /// </summary>
    public class HelperPlugin : IGCPlugin
    {
        public string Name { get; set; } = "WeldeNor Helper";

        public void Run(IGCApp iGcApp)
        {
            using (var menu = new FormHelperMenu())
                menu.ShowDialog();
        }
    }

    /// <summary>One entry of the helper's menu: its text, tooltip, when it may run and what it does.</summary>
    public class HelperMenuItem
    {
        public HelperMenuItem(string header, string toolTip, Func<bool> canRun, Action run)
        {
            Header = header;
            ToolTip = toolTip;
            CanRun = canRun ?? (() => Gf.HasActiveJob());
            Run = run;
        }

        public string Header { get; }
        public string ToolTip { get; }
        public Func<bool> CanRun { get; }
        public Action Run { get; }

        public override string ToString() => Header;
    }

    /// <summary>
    /// What the helper offers: the ten commands (by MenuHeader and MenuToolTip), then its windows.
    /// Each window is opened in a method of its own, so the list is made without loading WPF.
    /// </summary>
    public static class HelperMenu
    {
        public static List<RelayCommand> Commands()
        {
            return new List<RelayCommand>
            {
                new CleanLayersNameCommand(),
                new ClearUnusedAttributesCommand(),
                new CreateRefDesComment(),
                new RemovePadAttributesCommand(),
                new ReportCompOutlinePadGap(),
                new SearchCommand(),
                new SearchNoAttributeCommand(),
                new SelectPadsOnlyCoveredByCommand(),
                new SelectedPadReverse(),
                new UnSelectAllIncludeViewHiddenCommand(),
            };
        }

        public static List<HelperMenuItem> Items()
        {
            var items = new List<HelperMenuItem>();
            foreach (RelayCommand c in Commands())
                items.Add(new HelperMenuItem(c.MenuHeader, c.MenuToolTip, () => c.CanExecute(null), () => c.Execute(null)));
            items.Add(new HelperMenuItem("Layer Switcher", "Show and hide the layers by kind and side", null, OpenLayerSwitcher));
            items.Add(new HelperMenuItem("Multi Copy", "Copy the marked data to other layers", null, OpenMultiCopy));
            items.Add(new HelperMenuItem("Part Pin Net Explorer", "Parts, pins and nets of the top parts layer", null, OpenPartPinNetExplorer));
            items.Add(new HelperMenuItem("Parts Selection", "List the parts of the top and bottom part layers", null, OpenPartsSelection));
            items.Add(new HelperMenuItem("Set Reference", "Make the marked part the datum", null, OpenSetReference));
            items.Add(new HelperMenuItem("Package Browser", "List the job's packages", null, OpenPackageBrowser));
            return items;
        }

        private static void OpenLayerSwitcher() => WPFUtility.OpenLayerSwitcherToolWindow();

        private static void OpenMultiCopy() => new WindowMultiCopy(null).Show();

        private static void OpenPartPinNetExplorer() => new WindowPartPinNetExplorer().ShowDialog();

        private static void OpenPartsSelection() => new WindowPartsSelection().Show();

        private static void OpenSetReference() => new ViewPartSetReference().ShowDialog();

        private static void OpenPackageBrowser() => new WindowPackageBrowser().Show();
    }
}
