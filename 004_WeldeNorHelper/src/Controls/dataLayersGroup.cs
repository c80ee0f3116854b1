/*
 * Tracks the data layers of one layer group for a check-box control. It keeps three things: a
 * saved layer-group text, the list of data layers with each layer's saved edit status, and the
 * GUIDs of the physical layers those data layers belong to. Set or the constructor loads the group
 * and builds the list through SetupLayers. Refresh then calls Validate to compare the live group
 * with the list and, when they differ, rebuilds the list by the path that fits the layer type and
 * the physical-layer count. Saved edit statuses are carried across rebuilds by GUID, and Show and
 * Hide apply them back to the layers.
 */
using WeldeNor;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;

namespace WeldeNorHelper.Controls
{
    public class DataLayersGroup
    {
        public event EventHandler IsValidChangedEvent;
        /// <summary>
        /// Backing value for IsValid; starts false.
        /// </summary>
        private bool _isvalid;

        /// <summary>
        /// One LayerStatus per tracked data layer, holding the edit status saved for it. Rebuild
        /// paths replace the whole list rather than editing it in place.
        /// </summary>
        List<LayerStatus> DataLayers = new List<LayerStatus>();
        /// <summary>
        /// Set overwrites this only for a side other than top-and-bottom, so passing the default
        /// keeps the previous side; Reset returns it to top-and-bottom.
        /// </summary>
        public GCB_PHYSLAYER_SIDE PhySide = GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE;

        public bool IsValid
        {
            get { return _isvalid; }
            // Raises IsValidChangedEvent on every assignment, even when the value does not change.
            private set 
            { 
                _isvalid = value;               
                if (IsValidChangedEvent != null)
                    IsValidChangedEvent(this,new EventArgs());
            }
        }

        /// <summary>
        /// GUIDs of the physical layers under the group, filled by SetupLayers and narrowed by
        /// UpdateMultiPhysicalLayers. OnlyOnePhysicalLayer, and every First() call on this list,
        /// depend on it holding exactly one entry.
        /// </summary>
        List<string> PhyLayerGUIDs = new List<string>();
        
        private string _savedLgText = "";
        public bool IsInUse
        {
            get
            {
                if (DataLayers == null)
                    return false;
                return DataLayers.Count > 0;
            }
        }
        /// <summary>
        /// True when the check box name begins with cblg in any letter case; set only when Set
        /// receives a control.
        /// </summary>
        public bool IsLGLayers { get; private set; }

        public GCB_LAYER_TYPE LayerType { get; private set; }
        public bool CanReConfigure { get; private set; }

        public Control UIElement { get; set; }

        /// <summary>
        /// ViewLayers, HideLayers and EditLayers split DataLayers by saved edit status. A layer
        /// saved with any other status appears in none of them, so Show and Hide leave it
        /// untouched.
        /// </summary>
        List<EDatalayer> ViewLayers
        {
            get
            {
                return DataLayers.Where(x => x.SavedEditStatus == GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_VIEW_ONLY).Select(s => s.DataLayer).ToList();
            }
        }

        List<EDatalayer> HideLayers
        {
            get
            {
                return DataLayers.Where(x => x.SavedEditStatus == GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE).Select(s => s.DataLayer).ToList();
            }
        }

        List<EDatalayer> EditLayers
        {
            get
            {
                return DataLayers.Where(x => x.SavedEditStatus == GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_FULLY_EDITABLE).Select(s => s.DataLayer).ToList();
            }
        }
        
        public string SavedLgText
        {
            get { return _savedLgText; }
            // What is stored depends on LayerType, so LayerType must be assigned before this
            // setter runs. For data layers, a non-reconfigurable group takes a value only while
            // its text is empty, so Reset passing "" leaves existing text in place. For drill/rout
            // and other layers, an empty value becomes a default group instead. A layer type not
            // listed here leaves the text unchanged.
            private set 
            {
                switch (LayerType)
                {
                    case GCB_LAYER_TYPE.gcbLayerEnumsInvalid:
                    case GCB_LAYER_TYPE.gcbDataLayer:
                        if (CanReConfigure)
                            _savedLgText = value;
                        else if (string.IsNullOrEmpty(_savedLgText))
                            _savedLgText = value;
                        break;
                    case GCB_LAYER_TYPE.gcbDrillRoutLayer:
                        if (string.IsNullOrEmpty(value))
                            _savedLgText = LayerGroupTokenBuilder.NewLayerGroup(LayerGroupToken.LG_DRILL).Text;
                        else
                            _savedLgText = value;
                        break;
                    case GCB_LAYER_TYPE.gcbLayerTypeOther:
                        if (string.IsNullOrEmpty(value))
                            _savedLgText = new ELayerGroup("U.*").Text;
                        else
                            _savedLgText = value;
                        break;
                }
            }
        }

        string _dataLayerGroupName = "";
        public string DataLayerGroupName
        {
            get { return _dataLayerGroupName; }
            set { _dataLayerGroupName = value; }
            
        }
        /// <summary>
        /// Built fresh from SavedLgText on each read, so it reflects any text change made since;
        /// callers that hold the result keep the older group.
        /// </summary>
        public ELayerGroup LayerGroup { get { return new ELayerGroup(SavedLgText); } }


        public DataLayersGroup(ELayerGroup Layers, Control ui = null, GCB_PHYSLAYER_SIDE side = GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE, GCB_LAYER_TYPE LayerType = GCB_LAYER_TYPE.gcbDataLayer, bool canReconfigure = false)
        {
            Set(Layers, ui, side, LayerType,canReconfigure);
        }

        public DataLayersGroup()
        {
            // Assigned before SavedLgText, whose setter switches on it; with CanReConfigure still
            // false and the text empty, the empty value is stored.
            LayerType = GCB_LAYER_TYPE.gcbLayerEnumsInvalid;
            SavedLgText = "";
            PhySide = GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE;
            CanReConfigure = false;
        }

        public void Set(ELayerGroup Layers, Control ui = null, GCB_PHYSLAYER_SIDE side = GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE, GCB_LAYER_TYPE LayerType = GCB_LAYER_TYPE.gcbDataLayer, bool canReconfigure = false)
        {
            // Assigned first because the SavedLgText setter below reads LayerType.
            this.LayerType = LayerType;
            SavedLgText = Layers.Text;
            if (ui != null)
            {
                UIElement = ui;
                CheckBox c = UIElement as CheckBox;
                IsLGLayers = c.Name.ToLower().StartsWith("cblg");
            }

            // SetupLayers runs after UIElement is assigned from ui, so a first call builds the
            // layers.
            SetupLayers();

            if (side != GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE)
                PhySide = side;

            // Assigned last, so SetupLayers and the SavedLgText setter above still see the
            // previous CanReConfigure; on a new instance that is false.
            CanReConfigure = canReconfigure;
        }

        /// <summary>
        /// Clears the tracked layers and physical GUIDs without touching IsValid; callers that need
        /// validity changed assign it themselves.
        /// </summary>
        public void Reset()
        {
            DataLayers.Clear();
            SavedLgText = "";
            PhyLayerGUIDs.Clear();
            DataLayerGroupName = "";
            PhySide = GCB_PHYSLAYER_SIDE.gcbTOP_AND_BOT_PHYSLAYER_SIDE;
        }

        /// <summary>
        /// Validate that the LgText returned from the UI layers match with the DataLayers 
        /// </summary>
        /// <returns></returns>
        public bool Validate()
        {
            // Only a checked CheckBox is compared; for any other control, or an unchecked box, the
            // current IsValid is returned unchanged.
            CheckBox cbui = UIElement as CheckBox;
            if (cbui != null)
            {
                if (cbui.IsChecked == true)
                {
                    var lg = LayerGroup;
                    // GUIDs of the layers the group now resolves to, extended below for the types
                    // that also own unassigned layers.
                    List<string> uiLayers = GCExtensions.GetLayerGroupEnumerator(lg).ToList().Select(l => l.GUID).ToList();

                    List<string> dlLayers = DataLayers.Select(x => x.DataLayer.GUID).ToList();
                    if (LayerType == GCB_LAYER_TYPE.gcbLayerTypeOther)
                        uiLayers.AddRange(GetUnassignedOther().Select(x => x.GUID).ToList());
                    if (LayerType == GCB_LAYER_TYPE.gcbDrillRoutLayer)
                    {
                        var unassignedDLayers = GCExtensions.GetLayerGroupEnumerator(new ELayerGroup("U.*")).Where(l => l.IsDrillRout);
                        if (unassignedDLayers.Any())
                            uiLayers.AddRange(unassignedDLayers.Select(x => x.GUID));
                    }

                    // Compares as sets, so order and duplicates are ignored. For example, live
                    // {A,B} against tracked {B,A} matches, while live {A,B,C} against tracked
                    // {A,B} does not.
                    bool isMatch = uiLayers.Except(dlLayers).Count() == 0 && dlLayers.Except(uiLayers).Count() == 0;
                    if (CanReConfigure)
                    {
                        if (OnlyOnePhysicalLayer)
                        {
                            var phys = GCExtensions.GetPhysicalLayersByGUID(PhyLayerGUIDs.First());

                            // On a mismatch, when the single physical layer still resolves
                            // uniquely and keeps its stored name, its group text is reloaded so a
                            // following rebuild can use it. On a match, the name is refreshed from
                            // the physical layer.
                            if (!isMatch)
                            {
                                if (phys.Count() == 1)
                                {
                                    if (DataLayerGroupName == phys.First().Name)
                                        SavedLgText = phys.First().LayerGroup;
                                }
                                else
                                    isMatch = false;
                            }
                            else
                                DataLayerGroupName = phys.First().Name;
                        }
                        else
                            IsValid = isMatch;
                    }
                    else
                    {
                        // An empty group is invalid even though an empty tracked list would match
                        // it.
                        if (lg.Count > 0)
                            IsValid = isMatch;
                        else
                            IsValid = false;
                    }

                    // The reconfigurable single-physical-layer path above does not set IsValid,
                    // so it is taken from the match here; each assignment raises
                    // IsValidChangedEvent.
                    if (CanReConfigure && OnlyOnePhysicalLayer)
                        IsValid = isMatch;
                }
            }

            return IsValid;
        }


        /// <summary>
        /// Refreshes the state of GCBEditGUI
        /// </summary>
        /// <param name="Force"></param>
        /// <param name="UpdateEditStatus"></param>
        /// <returns>Returns false if all datalayers are shown hiding otherwise true</returns>
        public bool Refresh(bool Force = false, bool UpdateEditStatus = true)
        {
            // Force marks the group invalid without comparing, which guarantees a rebuild below;
            // this still raises IsValidChangedEvent.
            if (Force)
                IsValid = false;
            else
                Validate();

            if (!IsValid)
            {
                bool process = true;
                // A non-reconfigurable group with nothing tracked is set up from scratch instead
                // of being updated from a list that holds no saved statuses.
                if (!CanReConfigure && DataLayers.Count == 0)
                {
                    // if not reconfigurable and DataLayers are empty setup layers
                    SetupLayers();
                    process = false;
                }

                if (process)
                    ProcessUpdateLayersRequest();
            }

            // Saved edit statuses are captured only after the group is valid and its box is
            // checked, so a stale layer list is never written over.
            if (UIElement != null)
                if (IsValid)
                    if ((UIElement as CheckBox).IsChecked == true)
                        if (UpdateEditStatus)
                            UpdateSavedEditStatus();

            // The result is CheckAllDataLayersHidden, not IsValid.
            return CheckAllDataLayersHidden();
        }

        /// <summary>
        /// Returns false only when every layer of the group is hidden, and also for an empty group,
        /// where 0 hidden equals a count of 0. For example, 3 layers with 3 hidden gives false, and
        /// 3 layers with 2 hidden gives true.
        /// </summary>
        public bool CheckAllDataLayersHidden()
        {
            var lg = LayerGroup;
            return !(GCExtensions.GetLayerGroupEnumerator(lg).Where(x => x.IsHidden()).Count() == lg.Count);
        }

        /// <summary>
        /// Update the SaveEditStatus for the DataLayers this will save the user selected edit settings for use when needed
        /// </summary>
        public void UpdateSavedEditStatus()
        {
            var bomLayers = GCExtensions.GetLayerGroupEnumerator(LayerGroup).ToList();
            // When every layer is not visible, as Hide leaves them, the saved statuses are kept,
            // so a later Show can restore them. An empty group also returns here, since 0 equals
            // 0.
            if (bomLayers.Count == bomLayers.Where( d => d.EditStatus == GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE).Count())
                return;

            //first save the updated edit status from the UI settings
            foreach (var l in bomLayers)
            {
                // Layers in the group that are not tracked in DataLayers are skipped.
                var ls = GetLayerStatusByGUID(l.GUID);
                if(ls != null)
                    ls.SavedEditStatus = l.EditStatus;
            }
        }

        public bool OnlyOnePhysicalLayer
        {
            get { return PhyLayerGUIDs.Count == 1; }
        }

        /// <summary>
        /// Setup GetEditLayerGUI/DataLayers to reflect the UI selection changes
        /// </summary>
        private void SetupLayers()
        {
            // Does nothing without an enabled control; this is why Set assigns UIElement before
            // calling here.
            if (UIElement == null || !UIElement.IsEnabled)
                return;
            if (DataLayers == null)
                return;

            DataLayers.Clear();
            PhyLayerGUIDs.Clear();

            // Runs before the list is built, so a single BOM physical layer gets its default edit
            // and view states first.
            BomLayersDefaultView();


            var phys = GCExtensions.GetPhyLayers(LayerGroup);
            PhyLayerGUIDs = phys.Select(x => x.GUID).ToList();

            // A single physical layer names the group after itself; otherwise the group text
            // serves as the name.
            if (OnlyOnePhysicalLayer)
                DataLayerGroupName = phys.First().Name;
            else
                DataLayerGroupName = LayerGroup.Text;

            foreach (var d in GCExtensions.GetLayerGroupEnumerator(LayerGroup))
                if (LayerType == GCB_LAYER_TYPE.gcbLayerTypeOther)
                {
                    if (!d.IsDrillRout)
                        AddToDataLayer(d);
                }
                else
                    AddToDataLayer(d);

            if (LayerType == GCB_LAYER_TYPE.gcbDrillRoutLayer)
                foreach (var d in GCExtensions.GetLayerGroupEnumerator(new ELayerGroup("U.*")).Where(l => l.IsHoleRoutLayer()))
                    AddToDataLayer(d);

            string s = GCExtensions.ToELayerGroup(DataLayers.Select(l => l.DataLayer).ToList(), ",").Text;

            // A reconfigurable group keeps its previous text when no layers were found, instead of
            // storing an empty group.
            if (CanReConfigure)
            {
                if (!string.IsNullOrEmpty(s))
                    SavedLgText = s;
            }
            else
                SavedLgText = s;
            
            // Valid exactly when at least one data layer was found.
            IsValid = DataLayers.Count > 0;
        }

        /// <summary>
        /// GetUnassignedDrills and GetUnassignedOther split the unassigned layers by
        /// IsHoleRoutLayer, so between them each unassigned layer falls into exactly one.
        /// </summary>
        private List<EDatalayer> GetUnassignedDrills()
        {
            return GCExtensions.GetLayerGroupEnumerator(new ELayerGroup("U.*")).Where(l => l.IsHoleRoutLayer()).ToList();
        }

        private List<EDatalayer> GetUnassignedOther()
        {
            return GCExtensions.GetLayerGroupEnumerator(new ELayerGroup("U.*")).Where(l => !l.IsHoleRoutLayer()).ToList();
        }

        private void ProcessUpdateLayersRequest()
        {
            if (DataLayers == null)
                return;

            // Captured before any update below; the fallback at the end rebuilds from this group
            // even if the text has changed since.
            var lg = LayerGroup;

            if (OnlyOnePhysicalLayer)
            {
                // For a single physical layer with group text, rebuilding happens only once the
                // group has become empty. The physical layer is then looked up again by GUID and
                // its text reloaded, and UpdatePhysicalLayer resets everything when that lookup is
                // not unique.
                if (IsLGLayers)
                {
                    if (lg.Count == 0)
                    {
                        var phys = GCExtensions.GetPhysicalLayersByGUID(PhyLayerGUIDs.First());
                        if (phys.Count() == 1)
                        {
                            var p = phys.First();
                            DataLayerGroupName = p.Name;
                            SavedLgText = p.LayerGroup;
                        }

                        if (UpdatePhysicalLayer())
                            UpdateDataLayers(GCExtensions.GetLayerGroupEnumerator(LayerGroup).ToList());
                    }
                }
                else
                    UpdateDataLayers(GCExtensions.GetLayerGroupEnumerator(LayerGroup).ToList());
            }
            else  // More than one physical layer selected
            {
                switch (LayerType)
                {
                    case GCB_LAYER_TYPE.gcbLayerTypeOther:
                        UpdateUnassignedLayers();
                        break;
                    case GCB_LAYER_TYPE.gcbDrillRoutLayer:
                        UpdateHoleRoutLayers();
                        break;
                    default:
                        UpdateMultiPhysicalLayers();
                        break;
                }
            }

            // for lg layers that have no layers, because they are empty
            if (!IsValid)
            {
                List<LayerStatus> dLayers = new List<LayerStatus>();

                var SaveList = DataLayers.Select(x => new { guid = x.SavedGUID, editstatus = x.SavedEditStatus });

                foreach (var d in GCExtensions.GetLayerGroupEnumerator(lg))
                {
                    LayerStatus ls = new LayerStatus(d);
                    var sl = SaveList.Where(s => s.guid == ls.SavedGUID);
                    if (sl.Any())
                        ls.SavedEditStatus = sl.First().editstatus;

                    dLayers.Add(ls);
                }

                if (dLayers.Count > 0)
                {
                    DataLayers = dLayers;
                    IsValid = true;
                }
            }
        }

        /// <summary>
        /// Succeeds only when the stored GUID resolves to exactly one physical layer. Zero or
        /// several matches clear the group through Reset and return false, without changing
        /// IsValid.
        /// </summary>
        private bool UpdatePhysicalLayer()
        {
            var phys = GCExtensions.GetPhysicalLayersByGUID(PhyLayerGUIDs.First());
            bool valid = false;
            if (phys.Count() == 1)
            {
                var p = phys.First();
                DataLayerGroupName = p.Name;
                SavedLgText = p.LayerGroup;
                valid = true;
            }
            else
            {
                Reset();
                valid = false;
            }

            return valid;
        }

        /// <summary>
        /// Re-resolves each stored physical GUID, dropping those that no longer resolve. When none
        /// resolve, nothing else changes and false is returned.
        /// </summary>
        private bool UpdateMultiPhysicalLayers()
        {
            bool valid = false;

            List<EPhysicalLayer> newphys = new List<EPhysicalLayer>();

            foreach(var guid in PhyLayerGUIDs)
            {
                var layers = GetCurrentPhysicalLayersByGUID(guid);

                if (layers.Any())  // should always be one
                    newphys.Add(layers.First());
            }

            if (newphys.Any())
            {
                PhyLayerGUIDs = newphys.Select(p => p.GUID).ToList();
                valid = true;
            }

            if (valid)
            {
                List<LayerStatus> dLayers = new List<LayerStatus>();
                List<EDatalayer> allDLayers = new List<EDatalayer>();

                foreach (var p in newphys)
                    allDLayers.AddRange(GCExtensions.GetDataLayerEnumerator(p).ToList());

                // Keep LayerStatus
                foreach (var l in DataLayers)
                {
                    var matches = allDLayers.Where(dl => dl.GUID == l.SavedGUID);
                    if (matches.Any())
                    {
                        var dll = new LayerStatus(matches.First());
                        dll.SavedEditStatus = l.SavedEditStatus;
                        dLayers.Add(dll);
                    }
                }

                if (dLayers.Count() > 0)
                {
                    DataLayers = dLayers;
                    string s = GCExtensions.ToELayerGroup(DataLayers.Select(l => l.DataLayer).ToList(), ",").Text;
                    SavedLgText = s;
                    // With several physical layers, the group text also serves as the name.
                    DataLayerGroupName = s;
                    valid = true;
                }
                else
                {
                    // No surviving layer clears the group; IsValid is then set false below.
                    Reset();
                    valid = false;
                }

                IsValid = valid;
            }

            return valid;
        }

        private List<EPhysicalLayer> GetCurrentPhysicalLayersByGUID(string GUID)
        {
            return GCExtensions.GetPhysicalLayersByGUID(GUID);
        }

        /// <summary>
        /// Replaces DataLayers with one LayerStatus per input layer, taking the saved status of any
        /// earlier entry with the same GUID. An empty input leaves DataLayers and IsValid
        /// untouched.
        /// </summary>
        private void UpdateDataLayers(List<EDatalayer> dl)
        {
            var SaveList = DataLayers.Select(l => new { guid = l.SavedGUID, editstatus = l.SavedEditStatus });

            if (dl.Any())
            {
                List<LayerStatus> dLayers = new List<LayerStatus>();

                foreach (var d in dl)
                {
                    LayerStatus ls = new LayerStatus(d);
                    var sl = SaveList.Where(s => s.guid == d.GUID);
                    if (sl.Any())
                        ls.SavedEditStatus = sl.First().editstatus;

                    dLayers.Add(ls);
                }

                if (dLayers.Count > 0)
                {
                    DataLayers = dLayers;
                    IsValid = true;
                }
            }
        }

        /// <summary>
        /// Tracks every unassigned non-hole/rout layer. If there are none, the old list stays, and
        /// the text is rebuilt from it; an empty text falls back to the default unassigned group
        /// through the setter.
        /// </summary>
        private void UpdateUnassignedLayers()
        {
            var ol = LayerGroupTokenBuilder.GetUnassignedLayerOther();

            UpdateDataLayers(GetUnassignedOther());

            SavedLgText = lgTextFromDataLayers();
        }

        /// <summary>
        /// Tracks the hole/rout group layers together with the unassigned hole/rout layers; an
        /// empty resulting text becomes the drill group through the setter.
        /// </summary>
        private void UpdateHoleRoutLayers()
        {
            var hlayers = GCExtensions.GetLayerGroupEnumerator(LayerGroupTokenBuilder.GetHoleRoutLayers()).ToList();
            hlayers.AddRange(GetUnassignedDrills());

            UpdateDataLayers(hlayers);

            SavedLgText = lgTextFromDataLayers();
        }

        /// <summary>
        /// Returns an empty string when nothing is tracked, which lets the SavedLgText setter apply
        /// its per-type default.
        /// </summary>
        private string lgTextFromDataLayers()
        {
            string sl = "";

            if (DataLayers.Any())
                    sl = GCExtensions.ToElayerGroup(DataLayers.Select(s => s.DataLayer), false).Text;

            return sl;
        }

        private void AddToDataLayer(EDatalayer dl)
        {
            DataLayers.Add(new LayerStatus(dl));
        }

        List<string> GetDataLayersGUID()
        {
            return DataLayers.Select(l => l.SavedGUID).ToList();
        }

        /// <summary>
        /// Returns the first tracked entry with the GUID, or null when none matches.
        /// </summary>
        LayerStatus GetLayerStatusByGUID(string sGUID)
        {
            var layers = DataLayers.Where(id => id.SavedGUID == sGUID);
            if (layers.Count() > 0)
                return layers.First();
            
            return null;
        }

        public void Visible()
        {
            Show();
        }
        
        /// <summary>
        /// False when every tracked layer is saved as not visible, or when nothing is tracked,
        /// since 0 equals 0; Show then makes the whole group fully editable instead.
        /// </summary>
        private bool HasCustomEditSettings
        {
            get
            {
                if (HideLayers.Count == DataLayers.Count)
                    return false;
                return true;
            }
        }

        void SetAllDatalayersSavedEditStatus(GCB_LAYER_EDIT_STATUS ed)
        {
            DataLayers.ForEach(l => l.SavedEditStatus = ed);
        }

        private void Show()
        {
            if (HasCustomEditSettings)
            {
                // Reapplies the saved status of each partition to the live layers.
                ViewLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_VIEW_ONLY);
                EditLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_FULLY_EDITABLE);
                HideLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE);
                return;
            }

            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_FULLY_EDITABLE);
        }

        /// <summary>
        /// Sets every partitioned layer to not visible while leaving the saved statuses alone, so
        /// Show can restore them.
        /// </summary>
        public void Hide()
        {
            ViewLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE);
            EditLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE);
            HideLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_NOT_VISIBLE);
        }

        public void HideAll()
        {
            Hide();
            // The forced Refresh rebuilds the list; UpdateSavedEditStatus skips the all-hidden
            // state, so the saved statuses survive.
            Refresh(true, true);
        }

        public void EditAll()
        {
            // Makes every layer of the group fully editable, then forces a Refresh, which saves
            // that state as the new edit status of each tracked layer.
            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_STATUS_FULLY_EDITABLE);
            Refresh(true, true);
        }

        public void BomLayersDefaultView()
        {
            var pLayers = GCExtensions.GetPhyLayers(LayerGroup);
            // Applies only when the group spans exactly one physical layer of BOM type; part
            // layers become editable and every other layer view-only.
            if (pLayers.Count == 1 && pLayers.First().LayerType == GCB_PHYSLAYER_TYPE.gcbBOM)
            {
                foreach (var l in GCExtensions.GetLayerGroupEnumerator(LayerGroup))
                {
                    if (l.IsPartLayer())
                        l.Edit();
                    else
                        l.View();
                }
            }
        }
    }
}
