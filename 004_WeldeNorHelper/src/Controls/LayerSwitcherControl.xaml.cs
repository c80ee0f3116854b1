/*
 * Drives a panel of check boxes that show and hide groups of board layers. SetupLayers builds one
 * DataLayersGroup per category, ties each one to a check box and a board side, and keeps them all
 * in lgs. UpdateView then walks the boxes by name and shows or hides the matching groups, with
 * cbTop and cbBot gating the sided ones. Eighteen extra boxes, cbLG1 to cbLG18, hold groups that
 * LGSet fills from a layer picker and that take their caption from the chosen group. Most paths
 * first read IsGWKLoaded, which also notices when the GWK file path has changed and then rebuilds
 * everything through ResetAllPhy, while bAllowUpdateNow lets bulk box changes end in a single
 * UpdateView.
 */
using WeldeNorHelper.Controls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using WeldeNor;

namespace WeldeNorHelper.Controls
{
    /// <summary>
    /// Interaction logic for LayerSwitcherControl.xaml
    /// </summary>
    public partial class LayerSwitcherControl : UserControl
    {
        /// <summary>
        /// AppVersion parses this into a System.Version, so it must stay a dotted numeric string
        /// such as "0.8".
        /// </summary>
        private const string LayerSwitcherVersion = "0.8";
        private const string AppName              = "Layer Switcher";
        /// <summary>
        /// Path returned by GetCurrentGWKFilePath on the last IsGWKLoaded read. It stays empty
        /// until HasActiveJob first reports true, and later reads compare against it to notice a
        /// switch.
        /// </summary>
        private string GWKFile { get; set; }

        /// <summary>
        /// Returns HasActiveJob and, as a side effect, tracks the GWK file path. The first sighting
        /// only records the path; a different path later records the new one and runs ResetAllPhy,
        /// so groups built for the old file are replaced. When HasActiveJob is false, GWKFile is
        /// left as it is.
        /// </summary>
        private bool IsGWKLoaded
        {
            get
            {
                var bNowGWKFileLoaded = Gf.HasActiveJob();
                string nowGWKFile     = Gf.GetCurrentGWKFilePath();
                if (bNowGWKFileLoaded)
                {
                    if (string.IsNullOrEmpty(GWKFile))
                        GWKFile = nowGWKFile;
                    else
                    {
                        if (nowGWKFile != GWKFile)
                        {
                            // GWKFile is updated before ResetAllPhy because ResetAllPhy reads
                            // IsGWKLoaded again through ChangeAll and SetupLayers. With the new
                            // path already stored, those nested reads see no change and do not
                            // reset a second time.
                            GWKFile = nowGWKFile;
                            ResetAllPhy();
                        }
                    }
                }

                return bNowGWKFileLoaded;
            }
        }

        /// <summary>
        /// While this is false, UpdateView returns at once. Callers that change many boxes clear
        /// it, make the changes, set it back and then call UpdateView once.
        /// </summary>
        private bool bAllowUpdateNow = true;

        /// <summary>
        /// The parts, misc, fabrication, assembly, drills, unknown, unassigned, fixture and LG
        /// fields start as empty groups, and the rest are null until SetupLayers runs. SetView
        /// skips null groups, so an UpdateView before setup passes over those.
        /// </summary>
        private DataLayersGroup lgPartsTop    = new DataLayersGroup();
        private DataLayersGroup lgPartsBot    = new DataLayersGroup();
        private DataLayersGroup lgCircuitTop  = null;
        private DataLayersGroup lgCircuitBot  = null;
        private DataLayersGroup lgInner       = null;
        private DataLayersGroup lgSolderMaskTop  = null;
        private DataLayersGroup lgSolderMaskBot  = null;
        private DataLayersGroup lgSolderPasteTop = null;
        private DataLayersGroup lgSolderPasteBot = null;
        private DataLayersGroup lgSilkScreenTop  = null;
        private DataLayersGroup lgSilkScreenBot  = null;
        private DataLayersGroup lgOutline        = null;
        private DataLayersGroup lgMisc           = new DataLayersGroup();
        private DataLayersGroup lgFabrication    = new DataLayersGroup();
        private DataLayersGroup lgAssembly       = new DataLayersGroup();
        private DataLayersGroup lgDrills         = new DataLayersGroup();
        private DataLayersGroup lgUnknown        = new DataLayersGroup();
        private DataLayersGroup lgUnassigned     = new DataLayersGroup();
        private DataLayersGroup lgFixture        = new DataLayersGroup();
        private DataLayersGroup lgLG1            = new DataLayersGroup();
        private DataLayersGroup lgLG2            = new DataLayersGroup();
        private DataLayersGroup lgLG3            = new DataLayersGroup();
        private DataLayersGroup lgLG4            = new DataLayersGroup();
        private DataLayersGroup lgLG5            = new DataLayersGroup();
        private DataLayersGroup lgLG6            = new DataLayersGroup();
        private DataLayersGroup lgLG7            = new DataLayersGroup();
        private DataLayersGroup lgLG8            = new DataLayersGroup();
        private DataLayersGroup lgLG9            = new DataLayersGroup();
        private DataLayersGroup lgLG10           = new DataLayersGroup();
        private DataLayersGroup lgLG11           = new DataLayersGroup();
        private DataLayersGroup lgLG12           = new DataLayersGroup();
        private DataLayersGroup lgLG13           = new DataLayersGroup();
        private DataLayersGroup lgLG14           = new DataLayersGroup();
        private DataLayersGroup lgLG15           = new DataLayersGroup();
        private DataLayersGroup lgLG16           = new DataLayersGroup();
        private DataLayersGroup lgLG17           = new DataLayersGroup();
        private DataLayersGroup lgLG18           = new DataLayersGroup();
        /// <summary>
        /// Holds every group built by SetupLayers, in build order. RefreshLayers, cb_Checked, the
        /// LG right-click handler and SyncWithGCExploreStatus find groups here rather than through
        /// the named fields, and RefreshLayers takes an empty list to mean setup has not run yet.
        /// </summary>
        private List<DataLayersGroup> lgs        = new List<DataLayersGroup>();

        public LayerSwitcherControl()
        {
            InitializeComponent();
            // The result is not used. Reading the property records the path of any GWK file
            // already open, so that a later different path is seen as a switch.
            bool ret = IsGWKLoaded;
        }

        /// <summary>
        /// For "0.8" this gives Major 0 and Minor 8.
        /// </summary>
        public Version AppVersion
        {
            get { return new Version(LayerSwitcherVersion); }
        }

        private void btnHideAll_Click(object sender, RoutedEventArgs e)
        {
            HideAll();
        }

        /// <summary>
        /// Clears every box, including cbTop and cbBot. It then hides the group built from
        /// BOARD_SELECT and redisplays, but skips both steps when that group is empty or
        /// IsGWKLoaded is false.
        /// </summary>
        private void HideAll()
        {
            ChangeAllCheckBoxISChecked(false);
            if (IsGWKLoaded)
            {
                ELayerGroup hideLiat = LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_SELECT);
                if (hideLiat.Count > 0)
                {
                    hideLiat.Hide();
                    Gf.RedisplayAllWindows();
                }
            }
        }

        /// <summary>
        /// Sets every option box plus cbTop and cbBot to one state. When IsGWKLoaded is true, the
        /// changes sit between SetDoNotUpdateView(true) and SetDoNotUpdateView(false) and are
        /// followed by one RedisplayAllWindows. Each IsGWKLoaded read here can itself trigger the
        /// file-switch reset.
        /// </summary>
        private void ChangeAllCheckBoxISChecked(bool isChecked)
        {
            List<CheckBox> cbOptions = GetcbOptions();
            if (IsGWKLoaded)
                Gf.SetDoNotUpdateView(true);
            foreach (CheckBox c in cbOptions)
            {
                c.IsChecked = isChecked;
            }

            cbTop.IsChecked = isChecked;
            cbBot.IsChecked = isChecked;

            if (IsGWKLoaded)
            {
                Gf.SetDoNotUpdateView(false);
                Gf.RedisplayAllWindows();
            }
        }

        /// <summary>
        /// The outcome depends on how many boxes are unchecked. If all are, it hides the
        /// BOARD_SELECT group directly and leaves the boxes alone. Otherwise every box becomes
        /// checked unless editStatus is HIDDEN, with bAllowUpdateNow off, and one UpdateView
        /// applies the result. For example, with three boxes and one of them checked, ok ends at 2
        /// rather than 3, so the else branch runs.
        /// </summary>
        private void ChangeAll(GCB_LAYER_EDIT_STATUS editStatus)
        {
            int ok = 0;
            List<CheckBox> cbOptions = GetcbOptions();
            foreach (var oc in cbOptions)
            {
                if (oc.IsChecked == false)
                    ok++;
            }
            if (ok == cbOptions.Count)
            {
                if (IsGWKLoaded)
                {
                    LayerGroupTokenBuilder.NewLayerGroup(LayerGroupToken.BOARD_SELECT).Hide();
                    Gf.RedisplayAllWindows();
                }
            }
            else
            {
                bAllowUpdateNow = false;
                foreach (CheckBox c in cbOptions)
                {
                    c.IsChecked = (editStatus != GCB_LAYER_EDIT_STATUS.HIDDEN);
                }
                bAllowUpdateNow = true;
                UpdateView();
            }
        }

        /// <summary>
        /// Collects the CheckBox children of stLayers, stLGLayers1 and stLGLayers2, in that order.
        /// OfType drops any other kind of child.
        /// </summary>
        private List<CheckBox> GetcbOptions()
        {
            List<CheckBox> cbOptions = stLayers.Children.OfType<CheckBox>().ToList();
            foreach (var c in stLGLayers1.Children.OfType<CheckBox>().ToList())
            {
                cbOptions.Add(c);
            }

            foreach (var c in stLGLayers2.Children.OfType<CheckBox>().ToList())
            {
                cbOptions.Add(c);
            }

            return cbOptions;
        }

        private void btnEditAll_Click(object sender, RoutedEventArgs e)
        {
            ChangeAllCheckBoxISChecked(true);
        }

        /// <summary>
        /// Walks the boxes and shows or hides the groups tied to each one by name; names with no
        /// case are skipped. Sided categories go through SetTopBotView. For example, cbCircuit
        /// checked with cbTop checked and cbBot unchecked shows lgCircuitTop and hides
        /// lgCircuitBot. Nothing happens while bAllowUpdateNow is false or IsGWKLoaded is false.
        /// </summary>
        private void UpdateView()
        {
            if (bAllowUpdateNow && IsGWKLoaded)
            {
                Gf.SetDoNotUpdateView(true);
                foreach (CheckBox cb in GetcbOptions())
                {
                    switch (cb.Name)
                    {
                        case "cbDrills":
                            SetView(cbDrills, lgDrills);
                            break;
                        case "cbParts":
                            SetTopBotView(cbParts, lgPartsTop, true);
                            SetTopBotView(cbParts, lgPartsBot, false);
                            break;
                        case "cbCircuit":
                            SetTopBotView(cbCircuit, lgCircuitTop, true);
                            SetTopBotView(cbCircuit, lgCircuitBot, false);
                            break;
                        case "cbInner":
                            SetView(cbInner, lgInner);
                            break;
                        case "cbSolderMask":
                            SetTopBotView(cbSolderMask, lgSolderMaskTop, true);
                            SetTopBotView(cbSolderMask, lgSolderMaskBot, false);
                            break;
                        case "cbSolderPaste":
                            SetTopBotView(cbSolderPaste, lgSolderPasteTop, true);
                            SetTopBotView(cbSolderPaste, lgSolderPasteBot, false);
                            break;
                        case "cbSilkScreen":
                            SetTopBotView(cbSilkScreen, lgSilkScreenTop, true);
                            SetTopBotView(cbSilkScreen, lgSilkScreenBot, false);
                            break;
                        case "cbOutline":
                            SetView(cbOutline, lgOutline);
                            break;
                        case "cbMisc":
                            SetView(cbMisc, lgMisc);
                            break;
                        case "cbAssbly":
                            SetView(cbAssbly, lgAssembly);
                            break;
                        case "cbFab":
                            SetView(cbFab, lgFabrication);
                            break;
                        case "cbUnknown":
                            SetView(cbUnknown, lgUnknown);
                            break;
                        case "cbUnassigned":
                            SetView(cbUnassigned, lgUnassigned);
                            break;
                        case "cbFixture":
                            SetView(cbFixture, lgFixture);
                            break;
                        case "cbLG1":
                            SetView(cbLG1, lgLG1);
                            break;
                        case "cbLG2":
                            SetView(cbLG2, lgLG2);
                            break;
                        case "cbLG3":
                            SetView(cbLG3, lgLG3);
                            break;
                        case "cbLG4":
                            SetView(cbLG4, lgLG4);
                            break;
                        case "cbLG5":
                            SetView(cbLG5, lgLG5);
                            break;
                        case "cbLG6":
                            SetView(cbLG6, lgLG6);
                            break;
                        case "cbLG7":
                            SetView(cbLG7, lgLG7);
                            break;
                        case "cbLG8":
                            SetView(cbLG8, lgLG8);
                            break;
                        case "cbLG9":
                            SetView(cbLG9, lgLG9);
                            break;
                        case "cbLG10":
                            SetView(cbLG10, lgLG10);
                            break;
                        case "cbLG11":
                            SetView(cbLG11, lgLG11);
                            break;
                        case "cbLG12":
                            SetView(cbLG12, lgLG12);
                            break;
                        case "cbLG13":
                            SetView(cbLG13, lgLG13);
                            break;
                        case "cbLG14":
                            SetView(cbLG14, lgLG14);
                            break;
                        case "cbLG15":
                            SetView(cbLG15, lgLG15);
                            break;
                        case "cbLG16":
                            SetView(cbLG16, lgLG16);
                            break;
                        case "cbLG17":
                            SetView(cbLG17, lgLG17);
                            break;
                        case "cbLG18":
                            SetView(cbLG18, lgLG18);
                            break;
                    }
                }

                // SetDoNotUpdateView is set back to false only after every group has been set, and
                // then the graphics and data windows are redisplayed.
                Gf.SetDoNotUpdateView(false);
                Gf.RedisplayGraphicsWindow();
                Gf.RedisplayAllDataWindows();
            }
        }

        /// <summary>
        /// Shows the group only when both its category box and the side box chosen by isTop are
        /// checked. An unchecked side box hides the group whatever the category box says.
        /// </summary>
        private void SetTopBotView(CheckBox cb, DataLayersGroup lg, bool isTop)
        {
            if (IsGWKLoaded)
            {
                if ((isTop ? cbTop.IsChecked : cbBot.IsChecked) == true)
                {
                    SetView(cb, lg);
                }
                else
                {
                    lg.Hide();
                }
            }
        }

        /// <summary>
        /// Shows the group only when IsChecked is true; false or an indeterminate null hides it. A
        /// null group is ignored.
        /// </summary>
        private static void SetView(CheckBox cb, DataLayersGroup lg)
        {
            if (lg != null)
            {
                if (cb.IsChecked == true)
                {
                    lg.Visible();
                }
                else
                {
                    lg.Hide();
                }
            }
        }

        /// <summary>
        /// Rebuilds every group from scratch, clearing lgs first so that repeated calls, such as
        /// from ResetAllPhy, leave no duplicates. The top and bottom groups of a category share one
        /// check box and differ only in side token and PhySide, which SetTopBotView and
        /// SyncWithGCExploreStatus rely on.
        /// </summary>
        private void SetupLayers()
        {
            lgs.Clear();
            lgCircuitTop =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.CIRCUIT,
                        LayerGroupToken.TOP),
                    cbCircuit,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP,
                    GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgCircuitTop);

            lgCircuitBot =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.CIRCUIT,
                    LayerGroupToken.BOT), cbCircuit, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgCircuitBot);

            lgInner =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupOR(LayerGroupToken.INNER), cbInner,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_INNER, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgInner);

            lgSolderMaskTop =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.SOLDER_MASK,
                        LayerGroupToken.TOP),
                    cbSolderMask, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSolderMaskTop);

            lgSolderMaskBot =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.SOLDER_MASK,
                        LayerGroupToken.BOT),
                    cbSolderMask, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSolderMaskBot);

            lgSolderPasteTop =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.PASTE,
                        LayerGroupToken.TOP),
                    cbSolderPaste, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSolderPasteTop);

            lgSolderPasteBot =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.PASTE,
                        LayerGroupToken.BOT),
                    cbSolderPaste, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSolderPasteBot);

            lgSilkScreenTop =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.SILK_SCREEN,
                        LayerGroupToken.TOP),
                    cbSilkScreen, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSilkScreenTop);

            lgSilkScreenBot =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.SILK_SCREEN,
                        LayerGroupToken.BOT),
                    cbSilkScreen, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgSilkScreenBot);

            lgPartsTop =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.DEVICE,
                        LayerGroupToken.TOP),
                    cbParts, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP, GCB_LAYER_TYPE.GCBLT_GEOM);
            // Both parts groups get BomLayersDefaultView right after construction, before they are
            // added to lgs.
            lgPartsTop.BomLayersDefaultView();
            lgs.Add(lgPartsTop);

            lgPartsBot =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.DEVICE,
                        LayerGroupToken.BOT),
                    cbParts, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgPartsBot.BomLayersDefaultView();
            lgs.Add(lgPartsBot);

            lgOutline =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_OUTLINE),
                    cbOutline,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgOutline);

            lgDrills =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupOR(LayerGroupToken.DRILL_DATA), cbDrills,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_ATTR);
            lgs.Add(lgDrills);

            lgMisc =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_MISC), cbMisc,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgMisc);

            lgFabrication =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_FABRICATION), cbFab,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgFabrication);

            lgAssembly =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_ASSEMBLY),
                    cbAssbly,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgAssembly);

            lgUnknown =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.BOARD_UNKNOWN), cbUnknown,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgUnknown);

            // This is the only group made directly from an ELayerGroup name pattern instead of
            // through LayerGroupTokenBuilder, and it is typed GCBLT_OTHER.
            lgUnassigned =
                new DataLayersGroup(new ELayerGroup("U.*"), cbUnassigned, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE,
                    GCB_LAYER_TYPE.GCBLT_OTHER);
            lgs.Add(lgUnassigned);

            lgFixture =
                new DataLayersGroup(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.FIXTURE), cbFixture,
                    GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_GEOM);
            lgs.Add(lgFixture);

            // The eighteen LG groups start from an empty ELayerGroup with a trailing true
            // argument; LGSet supplies their content later. Each one subscribes to
            // IsValidChangedEvent so that its box caption follows the group.
            lgLG1 = new DataLayersGroup(new ELayerGroup(), cbLG1, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG1.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG1);

            lgLG2 = new DataLayersGroup(new ELayerGroup(), cbLG2, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG2.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG2);

            lgLG3 = new DataLayersGroup(new ELayerGroup(), cbLG3, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG3.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG3);

            lgLG4 = new DataLayersGroup(new ELayerGroup(), cbLG4, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG4.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG4);

            lgLG5 = new DataLayersGroup(new ELayerGroup(), cbLG5, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG5.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG5);

            lgLG6 = new DataLayersGroup(new ELayerGroup(), cbLG6, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG6.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG6);

            lgLG7 = new DataLayersGroup(new ELayerGroup(), cbLG7, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG7.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG7);

            lgLG8 = new DataLayersGroup(new ELayerGroup(), cbLG8, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG8.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG8);

            lgLG9 = new DataLayersGroup(new ELayerGroup(), cbLG9, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG9.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG9);

            lgLG10 = new DataLayersGroup(new ELayerGroup(), cbLG10, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG10.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG10);

            lgLG11 = new DataLayersGroup(new ELayerGroup(), cbLG11, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG11.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG11);

            lgLG12 = new DataLayersGroup(new ELayerGroup(), cbLG12, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG12.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG12);

            lgLG13 = new DataLayersGroup(new ELayerGroup(), cbLG13, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG13.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG13);

            lgLG14 = new DataLayersGroup(new ELayerGroup(), cbLG14, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG14.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG14);

            lgLG15 = new DataLayersGroup(new ELayerGroup(), cbLG15, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG15.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG15);

            lgLG16 = new DataLayersGroup(new ELayerGroup(), cbLG16, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG16.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG16);

            lgLG17 = new DataLayersGroup(new ELayerGroup(), cbLG17, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG17.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG17);

            lgLG18 = new DataLayersGroup(new ELayerGroup(), cbLG18, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
            lgLG18.IsValidChangedEvent += LgLG_IsValidChangedEvent;
            lgs.Add(lgLG18);

            // Runs last so the three toggle buttons match the current state after a rebuild.
            UpdateBtnStatus();
        }


        /// <summary>
        /// Acts only when the sender is a DataLayersGroup whose UIElement is a CheckBox and IsValid
        /// is true. An empty group name restores the default caption and unchecks the box; any
        /// other name becomes caption and tooltip and checks it. An invalid group leaves the box
        /// untouched.
        /// </summary>
        private void LgLG_IsValidChangedEvent(object sender, EventArgs e)
        {
            var lg = (sender as DataLayersGroup);
            if (lg != null)
            {
                var cb = lg.UIElement as CheckBox;
                if (cb != null)
                {
                    var lgname = "";
                    if (lg.IsValid)
                    {
                        lgname = lg.DataLayerGroupName;
                        if (string.IsNullOrEmpty(lgname))
                            LGResetCheckBoxContent(cb);
                        else
                            LGSetCheckBoxContent(cb, lgname);
                    }
                }
            }
        }

        /// <summary>
        /// Tests the box name for the prefix, ignoring case; "cbLG7" gives true and "cbLayers"
        /// gives false.
        /// </summary>
        private bool IsLGCheckBox(CheckBox cb)
        {
            return cb.Name.ToLower().StartsWith("cblg");
        }

        /// <summary>
        /// Runs SetupLayers when lgs is empty. Otherwise, with force set, every group with IsInUse
        /// is refreshed; without force, only in-use groups whose box is checked are refreshed.
        /// Nothing happens while IsGWKLoaded is false.
        /// </summary>
        private void RefreshLayers(bool force = false)
        {
            if (IsGWKLoaded)
            {
                if (lgs.Count > 0)
                {
                    foreach (DataLayersGroup dlg in lgs)
                    {
                        if (dlg.IsInUse)
                        {
                            if (force)
                                dlg.Refresh(force, true);
                            else
                            {
                                if (dlg.UIElement != null)
                                {
                                    var cb = dlg.UIElement as CheckBox;
                                    if (cb != null)
                                    {
                                        if (cb.IsChecked == true)
                                            dlg.Refresh(false, true);
                                    }
                                }
                            }
                        }
                    }
                }
                else
                    SetupLayers();
            }
        }

        /// <summary>
        /// Copies state into the three toggle buttons; btnView is on only for GCBDS_ALLFILLED. Any
        /// exception stops the copying silently, so buttons after the failing read keep their
        /// previous status.
        /// </summary>
        private void UpdateBtnStatus()
        {
            try
            {
                btnView.Status             = Gf.GCBDrawStyle == GCB_DRAW_STYLE.GCBDS_ALLFILLED;
                btnSolderMaskView.Status   = Gf.GCBNegLayersBlack;
                btnViewBotSide.Status      = Gf.IsBottomSideView();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// When the sender box is checked, every group whose box has the same name is refreshed;
        /// cbParts, for example, matches both parts groups. Holding Left Ctrl also calls EditAll on
        /// each matching group before its refresh. UpdateView runs afterwards in every case,
        /// including when the box ended unchecked.
        /// </summary>
        private void cb_Checked(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            bool ctrlIsDown = Keyboard.IsKeyDown(Key.LeftCtrl);

            var cb = sender as CheckBox;
            if (cb.IsChecked == true)
            {
                foreach (DataLayersGroup dlg in lgs)
                {
                    // Groups are matched by box name, not by reference.
                    if (dlg.UIElement != null && (dlg.UIElement as CheckBox).Name == cb.Name)
                    {
                        if (IsGWKLoaded)
                        {
                            if (ctrlIsDown)
                                dlg.EditAll();

                            dlg.Refresh(false, false);
                        }
                    }
                }
            }

            UpdateView();
        }

        private void btnClose_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
        }

        /// <summary>
        /// SetupLayers must run first so the groups exist. ChangeAll(HIDDEN) then either hides the
        /// BOARD_SELECT group or unchecks every box and applies that.
        /// </summary>
        private void Window_ContentRendered(object sender, EventArgs e)
        {
            SetupLayers();
            ChangeAll(GCB_LAYER_EDIT_STATUS.HIDDEN);
        }

        private void cbBotView_Checked(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            Gf.ViewBottomSide();
            UpdateBtnStatus();
        }

        /// <summary>
        /// Takes the same steps as cbBotView_Checked: it calls ViewBottomSide, then UpdateBtnStatus
        /// copies IsBottomSideView into btnViewBotSide.
        /// </summary>
        private void btnViewBotSide_Click_1(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            Gf.ViewBottomSide();
            UpdateBtnStatus();
        }

        /// <summary>
        /// Opens the picker on a fresh editable group. Only when SetFromUserLayerPickDialog returns
        /// true is the group rebound through Set, with the same side and type SetupLayers used, and
        /// the box checked. On false both are left unchanged.
        /// </summary>
        private void LGSet(CheckBox cb, DataLayersGroup dlg)
        {
            var sellg = LayerGroupTokenBuilder.NewLayerGroupEditable();
            if(sellg.SetFromUserLayerPickDialog("Select Layer"))
            {
                dlg.Set(sellg, cb, GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE, GCB_LAYER_TYPE.GCBLT_CMPS, true);
                cb.IsChecked = true;
            }
        }

        /// <summary>
        /// Acts only on groups with CanReConfigure whose element name matches the box. With Left
        /// Shift held the group is reset and its default caption restored; otherwise LGSet opens
        /// the picker. Marking the event handled keeps it from reaching the control's own
        /// right-click handler, which opens the menu.
        /// </summary>
        private void cbLG_MouseRightButtonUp(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
            var cb          = sender as CheckBox;
            bool shiftIsDown = Keyboard.IsKeyDown(Key.LeftShift);
            if (cb != null)
            {
                foreach (DataLayersGroup dlg in lgs.Where(d=>d.CanReConfigure))
                {
                    if (dlg.UIElement != null && ((cb.Name == dlg.UIElement.Name)))
                    {
                        if (shiftIsDown)
                        {
                            dlg.Reset();
                            LGResetCheckBoxContent(cb);
                        }
                        else
                            LGSet(cb, dlg);
                    }
                }
            }
        }

        /// <summary>
        /// Inverts GCBNegLayersBlack, updates btnSolderMaskView to match and then calls
        /// UpdateGraphicsWindow.
        /// </summary>
        private void btnSolderMaskView_Click(object sender, RoutedEventArgs e)
        {
            Gf.GCBNegLayersBlack = !Gf.GCBNegLayersBlack;
            UpdateBtnStatus();
            Gf.UpdateGraphicsWindow();
        }

        /// <summary>
        /// Saves edit status quietly, then swaps cbTop and cbBot. With bAllowUpdateNow off,
        /// UpdateView calls made during the swap do nothing, so only the final call applies both
        /// changes. A box whose IsChecked is null stays null, because negating a null bool? gives
        /// null.
        /// </summary>
        private void btnSwitch_Click(object sender, RoutedEventArgs e)
        {
            bAllowUpdateNow = false;

            SyncWithGCExploreStatus(true);
            cbTop.IsChecked = !(cbTop.IsChecked);
            cbBot.IsChecked = !(cbBot.IsChecked);

            bAllowUpdateNow = true;
            UpdateView();
        }

        /// <summary>
        /// GCBDS_ALLFILLED, GCBDS_FILLSELECTEDSILHOUETTE, GCBDS_OUTLINESILHOUETTE and
        /// GCBDS_OUTLINEALL go to GCBDS_FILLSILHOUETTE. GCBDS_FILLSILHOUETTE, GCBDS_OUTLINESELECTED
        /// and any other value go to GCBDS_ALLFILLED. Repeated clicks therefore alternate between
        /// ALLFILLED and FILLSILHOUETTE.
        /// </summary>
        private void btnView_Click(object sender, RoutedEventArgs e)
        {
            GCB_DRAW_STYLE drawStyle;
            switch (Gf.GCBDrawStyle)
            {
                case GCB_DRAW_STYLE.GCBDS_ALLFILLED:
                case GCB_DRAW_STYLE.GCBDS_FILLSELECTEDSILHOUETTE:
                case GCB_DRAW_STYLE.GCBDS_OUTLINESILHOUETTE:
                case GCB_DRAW_STYLE.GCBDS_OUTLINEALL:
                    drawStyle = GCB_DRAW_STYLE.GCBDS_FILLSILHOUETTE;
                    break;
                case GCB_DRAW_STYLE.GCBDS_FILLSILHOUETTE:
                case GCB_DRAW_STYLE.GCBDS_OUTLINESELECTED:
                    drawStyle = GCB_DRAW_STYLE.GCBDS_ALLFILLED;
                    break;
                default:
                    drawStyle = GCB_DRAW_STYLE.GCBDS_ALLFILLED;
                    break;
            }
            Gf.GCBDrawStyle = drawStyle;
            UpdateBtnStatus();
        }

        private void UserControl_GotFocus(object sender, RoutedEventArgs e)
        {
        }

        private void UserControl_GotMouseCapture(object sender, MouseEventArgs e)
        {
            
        }

        private void UserControl_IsMouseCapturedChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            
        }

        
        /// <summary>
        /// With IsGWKLoaded true the grid is enabled; otherwise it is disabled and ResetAllPhy
        /// runs. RefreshLayers follows either way but only does work when IsGWKLoaded is true. The
        /// menu handlers test grid.IsEnabled, so they follow the state found on the last mouse
        /// entry.
        /// </summary>
        private void UserControl_MouseEnter(object sender, MouseEventArgs e)
        {
            if (IsGWKLoaded)
                grid.IsEnabled = true;
            else
            {
                grid.IsEnabled = false;
                ResetAllPhy();
            }

            RefreshLayers();
        }

        private void UserControl_MouseLeave(object sender, MouseEventArgs e)
        {
            
        }

        private void UserControl_MouseRightButtonUp(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
            ActivateMenu(sender);
        }

        /// <summary>
        /// Looks up the "cmMenu" ContextMenu resource and opens it anchored to the sender.
        /// </summary>
        private void ActivateMenu(object sender)
        {
            var window = this.FindResource("cmMenu") as ContextMenu;
            window.PlacementTarget = sender as System.Windows.UIElement;
            window.IsOpen = true;
        }

        /// <summary>
        /// Calls UpdateSavedEditStatus on each group whose box is checked and whose side is active.
        /// Top groups need cbTop checked and bottom groups need cbBot checked, while side-less and
        /// inner groups always qualify. The message box appears only when Quite is false and lgs is
        /// non-empty.
        /// </summary>
        private void SyncWithGCExploreStatus(bool Quite = false)
        {
            var ctrlItems = GetcbOptions().Where(c => c.IsEnabled);

            if (lgs.Count > 0)
            {
                foreach (DataLayersGroup lg in lgs)
                {
                    if (lg.UIElement != null)
                    {
                        var cb = lg.UIElement as CheckBox;
                        bool bDoIt = false;
                        if (cb.IsChecked == true)
                        {
                            if (cbTop.IsChecked == true && lg.PhySide == GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP)
                                bDoIt = true;
                            if (cbBot.IsChecked == true && lg.PhySide == GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT)
                                bDoIt = true;
                            if (lg.PhySide == GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_NONE)
                                bDoIt = true;
                            if (lg.PhySide == GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_INNER)
                                bDoIt = true;
                            if (bDoIt)
                                lg.UpdateSavedEditStatus();
                        }
                    }
                }

                if(!Quite)
                    MessageBox.Show("LayerStatus Sync Completed");
            }
        }

        /// <summary>
        /// Acts only when grid is enabled, that is, when the last mouse entry found IsGWKLoaded
        /// true.
        /// </summary>
        private void mnuReset_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            if (grid.IsEnabled)
                ResetAllPhy();
        }

        /// <summary>
        /// ChangeAll runs first, while the current groups still exist, and SetupLayers then
        /// rebuilds them.
        /// </summary>
        private void ResetAllPhy()
        {
            ChangeAll(GCB_LAYER_EDIT_STATUS.HIDDEN);
            SetupLayers();
        }

        private void mnuFollowGCExplorer_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            if (grid.IsEnabled)
                SyncWithGCExploreStatus();
        }

        private void mnuResetLG_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            mnuResetLG();
        }

        /// <summary>
        /// Resets each reconfigurable group whose box name contains "cblg" in any case, restoring
        /// the box caption before resetting the group.
        /// </summary>
        private void mnuResetLG()
        {
            foreach (DataLayersGroup d in lgs.Where(c=>c.CanReConfigure))
            {
                if (d.UIElement != null && d.CanReConfigure && d.UIElement.Name.ToLower().Contains("cblg"))
                {
                    LGResetCheckBoxContent(d.UIElement as CheckBox);
                    d.Reset();
                }
            }
        }

        /// <summary>
        /// Rebuilds the default caption from the box name: "cbLG12" lowercases to "cblg12",
        /// removing the prefix leaves "12", and the caption becomes "LG 12". It also clears the
        /// tooltip and unchecks the box; a null box is ignored.
        /// </summary>
        private static void LGResetCheckBoxContent(CheckBox cb)
        {
            if (cb != null)
            {
                var cbName  = cb.Name.ToLower();
                cb.ToolTip = "";
                cb.Content = ("LG " + cbName.Replace("cblg", "").ToUpper());
                cb.IsChecked = false;
            }
        }

        /// <summary>
        /// Puts the group name into both caption and tooltip and checks the box; a null box is
        /// ignored.
        /// </summary>
        private static void LGSetCheckBoxContent(CheckBox cb, string content)
        {
            if (cb != null)
            {
                var cbName = cb.Name.ToLower();
                cb.ToolTip = content;
                cb.Content = content;
                cb.IsChecked = true;
            }
        }

        private void mnuAbout_Click(object sender, RoutedEventArgs e)
        {
            // With the constants above this shows "Layer Switcher v 0.8".
            MessageBox.Show(AppName + " v " + AppVersion.ToString());
        }
        private void mnuNetListExtract_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            if (grid.IsEnabled)
                PrePareNetlistExtract();
        }

        /// <summary>
        /// HideAll first unchecks every box. Then drills, both sides, circuit, inner, parts and
        /// solder mask are checked between SetDoNotUpdateView(true) and SetDoNotUpdateView(false),
        /// and the graphics window is redisplayed once. Paste, silk screen, outline and the
        /// remaining boxes stay unchecked.
        /// </summary>
        private void PrePareNetlistExtract()
        {
            if (IsGWKLoaded)
            {
                HideAll();
                Gf.SetDoNotUpdateView(true);
                cbDrills.IsChecked = true;
                cbTop.IsChecked = true;
                cbCircuit.IsChecked = true;
                cbInner.IsChecked = true;
                cbBot.IsChecked = true;
                cbParts.IsChecked = true;
                cbSolderMask.IsChecked = true;
                Gf.SetDoNotUpdateView(false);
                Gf.RedisplayGraphicsWindow();
            }
        }
    }
}
