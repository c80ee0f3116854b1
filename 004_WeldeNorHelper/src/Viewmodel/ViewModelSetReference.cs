/*
 * Picks one BOM layer from a given layer group and lists its datum parts. It also checks whether a
 * new datum may be set. The constructor stores the first layer of GCExtensions.GetBOMLayersOnly,
 * IsValid reports whether one was found, and GetDatums reads from it. CanRun ignores the stored
 * layer: it builds its own Side1 AND EditableBOM group, counts datum parts on layers that have
 * marked data, marks them, and fails while any exist.
 */
using WeldeNor;
using WeldeNorHelper;
using WeldeNorHelper.Model;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace WeldeNorHelper.Viewmodel
{
    public class ViewModelSetReference
    {
        /// <summary>
        /// Stays null when the constructor gets a null group or no BOM layer. IsValid and GetDatums
        /// depend on this.
        /// </summary>
        private EDatalayer dlyr = null;
        public ViewModelSetReference(ELayerGroup PartLayer)
        {
            if (PartLayer != null)
            {
                // Narrow down to only EditableBOM Layers
                ELayerGroup lg = GCExtensions.GetBOMLayersOnly(PartLayer);
                if (lg.Count > 0) // if we found anything
                {
                    dlyr = lg.GetFirstLayer();
                }
            }
        }
        public bool IsValid => dlyr != null;
        public List<GCPart> GetDatums()
        {
            // Returns an empty list, never null, when no layer was found.
            List<GCPart> datums = new List<GCPart>();
            if (IsValid)
            {
                datums = GCExtensions.GetParts(dlyr, null).AsGCPartLIst().Where(p => p.IsDatum).ToList();
            }
            return datums;
        }
        /// <summary>
        /// Returns false only when datums are found. When no matching layer exists, the message is
        /// appended but the result stays true. A null sbErr is replaced by a local builder, so
        /// those messages are not returned to the caller.
        /// </summary>
        public bool CanRun(StringBuilder sbErr)
        {
            bool bRetVal = true;
            if (sbErr == null) { sbErr = new StringBuilder(); }
            ELayerGroup PartLayer = LayerGroupTokenBuilder.NewLayerGroupAND(new LayerGroupToken[] { LayerGroupToken.TokSide1, LayerGroupToken.TokEditableBOM });
            if (PartLayer.Count > 0)
            {
                ELayerGroup lg = GCExtensions.GetBOMLayersOnly(PartLayer);
                int countDatums = 0;
                if (lg.Count > 0)   
                {
                    foreach (EDatalayer dlyr in GCExtensions.GetLayerGroupEnumerator(lg))
                    {
                        // Only layers that have marked data are scanned.
                        if (dlyr.HasMarkedData)
                        {
                            foreach (var p in GCExtensions.GetParts(dlyr, null).AsGCPartLIst())
                            {
                                if (p.IsDatum)
                                {
                                    countDatums++;
                                    // Each counted datum is also marked with MarkPart(true), so
                                    // this check changes part state even when it returns false.
                                    p.MarkPart(true);                                }
                            }
                        }
                    }
                    // For example, two datums found gives false and appends "2 Datums found.
                    // Please remove to set new datum."
                    if (countDatums>0)
                    {
                        bRetVal = false;
                        sbErr.AppendLine($"{countDatums} Datums found. Please remove to set new datum.");
                    }
                }
            }
            else
            {
                sbErr.AppendLine("No PartLayer Editable or present!");
            }
            return bRetVal;
        }
    }
}
