/*
 * Snapshots a layer's group text, name, edit status and GUID at construction, so Validate can
 * later tell whether the wrapped layer still has the GUID it had then.
 */
using WeldeNor;

namespace WeldeNorHelper.Controls
{
    public class LayerStatus
    {
        public LayerStatus(EDatalayer lyr)
        {
            DataLayer = lyr;
            SavedLayerGroupText = lyr.LayerGroupText;
            SavedLayerName = lyr.TextDescription;
            SavedEditStatus = lyr.EditStatus;
            // Validate does not update IsValid; only code with internal access changes it after
            // this.
            this.IsValid = true;
            this.SavedGUID = lyr.GUID;
        }

        public EDatalayer DataLayer { get; internal set; }
        public GCB_LAYER_EDIT_STATUS SavedEditStatus { get; internal set; }
        public string SavedLayerGroupText { get; internal set; }
        public string SavedLayerName { get; internal set; }
        public bool IsValid { get; internal set; }

        public string SavedGUID { get; private set; }

        public bool Validate()
        {
            // Compares ordinal string values, so two null GUIDs count as a match.
            return this.SavedGUID == this.DataLayer.GUID;
        }
    }
}
