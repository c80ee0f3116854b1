/*
 * Wraps one layer of the current native design, identified by an integer ID, and reads or changes
 * that layer's properties through NativeApi. Each member first runs the private range check on the
 * ID. It then looks up the layer pointer again from the current design and the ID, rather than
 * keeping a pointer between calls. When the check fails, the member returns a neutral default such
 * as 0, false, null or a fixed enum value. The ID must be set through LayerID before use, because
 * a new instance holds -1 and fails every check.
 */
using System;

namespace MilaRen
{
    public class EDatalayer : IDatalayer, IDisposable
    {
        /// <summary>
        /// Index of the layer within the design; -1 until LayerID assigns a value, and checked by
        /// invalidate before each native call.
        /// </summary>
        private int m_nId;
        private String m_sName;
        unsafe private CGCDataLayer* m_layer; /** the actual layer */

        //Constructor 
        unsafe public EDatalayer()
        {
            // A new wrapper starts with no pointer and ID -1, so any member used before LayerID is
            // set fails the check, shows the error message and returns its default.
            m_layer = null;
            m_nId = -1;
        }
        private void ReleaseLayer()
        {
        }
        public virtual int ToolListNum
        {
            get
            {
                // Stays 0 when the check fails; otherwise it is the last tool list index plus one,
                // so a last index of 4 gives 5 lists.
                int nNum = 0;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        nNum = (int)(NativeApi.GetLastToolListIndex(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))) + 1;
                    }
                }
                return nNum;
            }
        }
        public virtual GCB_TOOL_LIST_TYPE ToolListType
        {
            get
            {
                // Starts at 0 so a failed check returns the enum value whose underlying number is
                // 0.
                int nType = 0;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        nType = (int)(NativeApi.GetToolListType(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)));
                    }
                }
                return (GCB_TOOL_LIST_TYPE)nType;
            }
        }
        public virtual bool IsEmpty
        {
            get
            {
                // Defaults to false, so a failed ID check reports the layer as not empty.
                bool bEmpty = false;
                if (invalidate())
                {
                    unsafe
                    {
                        bool nType;

                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        // The pointer is fetched once here and reused for all three checks below,
                        // so they all refer to the same layer.
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                        /* layer is empty if it has no features, no traces or pads, or no notes */
                        if (0 == NativeApi.GetFeatureCount(pLayer) && NativeApi.IsListEmpty(NativeApi.GetTracePadList(pLayer)) &&
                            NativeApi.IsListEmpty(NativeApi.GetNoteList(pLayer)))
                        {
                            nType = true;
                        }
                        else
                        {
                            nType = false;
                        }
                        bEmpty = nType;
                    }
                }
                return bEmpty;
            }
        }
        public virtual bool HasData
        {
            get /* does the layer have features, pads or traces associated with it? */
            {
                // True only when the feature count is nonzero and at least one area or line
                // feature count, with the same arguments, is nonzero; a layer with pads or traces
                // but no such features gives false.
                bool hasData = false;
                if (invalidate())
                {
                    unsafe
                    {
                        bool nType;

                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                        // The feature count is checked first, so the narrower area and line counts
                        // are only requested when the layer has any features.
                        if(0 != NativeApi.GetFeatureCount(pLayer))
                        {
                            if(0 != NativeApi.CountAreaFeatures(pLayer, 0, 3, 0) ||
                                0 != NativeApi.CountLineFeatures(pLayer, 0, 3, 0))
                            {
                                nType = true;
                            }
                            else
                            {
                                nType = false;
                            }
                        }
                        else
                        {
                            nType = false;
                        }
                        hasData = nType;
                    }
                }
                return hasData;
            }
        }
        public virtual bool HasMarkedData
        {
            get // does the layer have non-mark features or marked features associated with it?
            {
                // Same structure as HasData, except the area and line counts are filtered with the
                // marked-feature argument.
                bool hasData = false;
                if (invalidate())
                {
                    unsafe
                    {
                        bool nType;

                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                        if (0 != NativeApi.GetFeatureCount(pLayer))
                        {
                            if (0 != NativeApi.CountAreaFeatures(pLayer, 16 /* marked features */, 3, 0) ||
                                0 != NativeApi.CountLineFeatures(pLayer, 16 /* marked features */, 3, 0))
                            {
                                nType = true;
                            }
                            else
                            {
                                nType = false;
                            }
                        }
                        else
                        {
                            nType = false;
                        }
                        hasData = nType;
                    }
                }
                return hasData;
            }
        }
        // Does the layer have net information?
        public virtual bool HasNetData
        {
            get 
            {
                // False when the check fails or the native net count is zero; any nonzero count
                // gives true.
                bool hasData = false;
                if (invalidate())
                {
                    unsafe
                    {
                        bool nType;

                        int nId = m_nId;
                        if (0 == NativeApi.GetNetCount(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)))
                        {
                            nType = false;
                        }
                        else
                        {
                            nType = true;
                        }
                        hasData = nType;
                    }
                }
                return hasData;
            }
        }
        // indicates whether the layer is a drill layer as decided by drilled hole tables
        public virtual bool IsDrillRout
        {
            get
            {
                // The native drill test returns an integer; zero maps to false and any other value
                // to true.
                bool bDrill = false;
                if (invalidate())
                {
                    unsafe
                    {
                        bool nType;

                        int nId = m_nId;
                        if (0 == NativeApi.IsDrillLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)))
                        {
                            nType = false;
                        }
                        else
                        {
                            nType = true;
                        }
                        bDrill = nType;
                    }
                }
                return bDrill;
            }
        }
        internal virtual int LayerID  // used internally by css for associative array storage
        {
            get
            {
                // A failed check returns -1 rather than the stored value, so callers can treat -1
                // as no usable layer.
                int nId = -1;
                if (invalidate())
                {
                    nId = m_nId;
                }
                return nId;
            }
            set 
            { 
                // Values outside 0 to 1535 are ignored without any message, so the previous ID
                // stays in place; a rejected value leaves a fresh wrapper at -1.
                if (value >= 0 && value < 1536)
                {
                    m_nId = value;
                }
            }
        }
        public virtual GCB_COLOR TraceColor
        {
            get 
            { 
                // A failed check casts -1 to GCB_COLOR, so the result may not match a named member
                // of the enum.
                int trcColor = -1;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        trcColor = (int)NativeApi.GetTraceColor(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId));
                    }
                }
                return (GCB_COLOR)trcColor;
            }
        }
        public virtual GCB_COLOR PadColor
        {
            get
            {
                // Same fallback as TraceColor: -1 cast to GCB_COLOR when the ID check fails.
                int padColor = -1;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        padColor = (int)NativeApi.GetPadColor(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId));
                    }
                }
                return (GCB_COLOR)padColor;
            }
        }
        public virtual GCB_LAYER_EDIT_STATUS EditStatus
        {
            get
            {
                // VIEW is also what a failed ID check returns.
                GCB_LAYER_EDIT_STATUS edit_status = GCB_LAYER_EDIT_STATUS.VIEW;
                if (invalidate())
                {
                    unsafe
                    {
                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        // Edit takes priority over snap: edit on gives EDIT even if snap is on,
                        // edit off with snap on gives SNAP, and both off gives VIEW.
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                         // results will be 1 for both edit and snap
                         edit_status = (NativeApi.IsEditOn(pLayer) != 0) ? GCB_LAYER_EDIT_STATUS.EDIT :
                             ((NativeApi.IsSnapOn(pLayer) == 0) ? GCB_LAYER_EDIT_STATUS.VIEW : GCB_LAYER_EDIT_STATUS.SNAP);
                    }
                }
                return edit_status;
            }
            set
            {
                // On a failed check nothing is written to the native layer; the assignment is
                // dropped and only the error message is shown.
                if (invalidate())
                {
                    unsafe
                    {
                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                        // Any value other than EDIT or VIEW falls to the last branch and turns
                        // snap on.
                        if (value == GCB_LAYER_EDIT_STATUS.EDIT)
                        {
                            NativeApi.SetEditOn(pLayer);
                        }
                        else if (value == GCB_LAYER_EDIT_STATUS.VIEW)
                        {
                            NativeApi.SetViewOnly(pLayer);
                        }
                        else
                        {
                            NativeApi.SetSnapOn(pLayer);
                        }

                    }
                }
            }
        }
        public virtual int PadAperNum
        {
            get 
            { 
                // As with ToolListNum, the count is the last pad aperture index plus one, or 0
                // after a failed check.
                int nNum = 0;  
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        nNum = (int)(NativeApi.GetLastPadAperture(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))) + 1;
                    }
                }
                return nNum;
            }
        }
        public virtual int TraceAperNum
        {
            get 
            { 
                // The last trace aperture index plus one, so a last index of 9 reports 10
                // apertures.
                int nNum = 0;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        nNum = (int)(NativeApi.GetLastTraceAperture(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))) + 1;
                    }
                }
                return nNum;
            }
        }
        public virtual GCB_LAYER_PLATING Plating
        {
            get 
            {
                // ERR_BAD_PLATING is returned only when the ID check fails; every valid layer gets
                // one of the three other values.
                GCB_LAYER_PLATING Plating = GCB_LAYER_PLATING.ERR_BAD_PLATING;
                if (invalidate())
                {
                    unsafe
                    {
                        CGCDataLayer* pLayer;
                        int nId = m_nId;
                        pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                        int nFeatArea = NativeApi.CountAreaTools(pLayer, 
                                                    0u, 
                                                    3u, 
                                                    0);
                        int nFeatLine = NativeApi.CountLineTools(pLayer, 
                                                    0u, 
                                                    3u, 
                                                    0);

                        // With area tools present, the result is PLATED if there are no line tools
                        // and BOTH otherwise; with no area tools, the result is UNPLATED whatever
                        // the line tool count is.
                        if (0 != nFeatArea)
                            Plating = (0 == nFeatLine) ? GCB_LAYER_PLATING.PLATED : GCB_LAYER_PLATING.BOTH;
                        else
                            Plating = GCB_LAYER_PLATING.UNPLATED;

                    }
                }
                return Plating;
            }
        }
        public virtual GCB_LAYER_POLARITY Polarity
        {
            get 
            { 
                // The fallback number is cast to GCB_LAYER_POLARITY only when the ID check fails;
                // on success the native polarity replaces it.
                int pol = 22;
                if (invalidate())
                {
                    unsafe
                    {
                        int nId = m_nId;
                        pol = (int)(NativeApi.GetPolarity(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)));
                    }
                }
                return (GCB_LAYER_POLARITY)pol;
            }
        }
        // X offset of layer in internal units
        public virtual EDistance Xoffset
        {
            get 
            { 
                // A default EDistance is returned unchanged when the check fails, so callers get
                // an object rather than null.
                EDistance offset = new EDistance();
                if (invalidate())
                {
                    unsafe
                    {
                        long nOffset;
                        int nId = m_nId;
                        // The native offset comes back as a long in design units and is converted
                        // with the design's ToDistance before being stored in Value.
                        nOffset = NativeApi.GetXOffset(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId));
                        offset.Value = NativeApi.ToDistance(NativeApi.GetDesign(), nOffset);
                    }
                }
                return offset;
            }
        }
        // Y offset of layer in internal units
        public virtual EDistance Yoffset
        {
            get 
            {
                // Mirrors Xoffset: the raw Y offset is converted through the design and a default
                // EDistance covers a failed check.
                EDistance offset = new EDistance();
                if (invalidate())
                {
                    unsafe
                    {
                        long nOffset;
                        int nId = m_nId;
                        nOffset = NativeApi.GetYOffset(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId));
                        offset.Value = NativeApi.ToDistance(NativeApi.GetDesign(), nOffset);
                    }
                }
                return offset;
            }
        }
        public virtual EPadList CreatePadList()
        {
            // Returns null both when the check fails and when the layer is a part layer, so
            // callers must test for null.
            EPadList pPadList = null;
            if (invalidate())
            {
                unsafe
                {
                    int nId = m_nId;
                    if (0 == NativeApi.IsPartLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)))
                    {
                        // The list receives the ID, not a pointer, so it resolves the layer
                        // itself.
                        pPadList = new EPadList(m_nId);
                    }
                }

            }
            return pPadList;
        }
        public virtual ETraceList CreateTraceList()
        {
            // Pads and traces use the same rule: null for part layers or a failed check, otherwise
            // a list built from the ID.
            ETraceList pTraceList = null;
            if (invalidate())
            {
                unsafe
                {
                    int nId = m_nId;
                    if (0 == NativeApi.IsPartLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId)))
                    {
                        pTraceList = new ETraceList(m_nId);
                    }
                }
            }
            return pTraceList;
        }
        public virtual EPartList CreatePartList()
        {
            // The inverse of the pad and trace rule: a list is built only when the native
            // part-layer test is nonzero.
            EPartList pPartList = null;
            if (invalidate())
            {
                unsafe
                {
                    int nId = m_nId;
                    if (0 != (NativeApi.IsPartLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))))
                    {
                        pPartList = new EPartList(m_nId);
                    }
                }
            }
            return pPartList;
        }
        public virtual EStepAndRepeatList CreateStepAndRepeatList()
        {
            // No layer-kind test here, so any layer that passes the ID check gets a
            // step-and-repeat list.
            EStepAndRepeatList pStepAndRepeatList = null;
            if (invalidate())
            {
                pStepAndRepeatList = new EStepAndRepeatList(m_nId);
            }
            return pStepAndRepeatList;
        }
        public virtual void ClearStepAndRepeatList()
        {
            if (invalidate())
            {
                unsafe
                {
                    int nId = m_nId;
                    NativeApi.ClearStepAndRepeat(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId));
                    // Keeps this wrapper reachable until the native clear call has returned, so it
                    // cannot be collected while that call runs.
                    GC.KeepAlive(this);
                }
            }
        }
        public virtual ETraceList CreateBoundedTraceList(ERect rct, bool bMarked)
        {
            ETraceList pTraceList = null;
            // When the ID check passes the bounded list is built for surface layers only, using the
            // given rectangle and marked flag.
            if (!invalidate())
            {
                pTraceList = null;
            }
            else
            {
                unsafe
                { 
                    int nId = m_nId;
                    // Only surface layers get a bounded trace list; other layer kinds return null
                    // even with a valid ID.
                    if (0 != (NativeApi.IsSurfaceLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))))
                    {
                        pTraceList = new ETraceList(m_nId, rct, bMarked);
                    }
                }
            }
            return pTraceList;
        }
        public virtual EPadList CreateBoundedPadList(ERect rct, bool bMarked)
        {
            EPadList pPadList = null;
            // Same rule as the bounded trace list: a valid ID on a surface layer builds the list for
            // the given area and marked flag.
            if (!invalidate())
            {
                pPadList = null;
            }
            else
            {
                unsafe
                {
                    int nId = m_nId;
                    // As with the bounded trace list, a non-surface layer returns null.
                    if (0 != (NativeApi.IsSurfaceLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))))
                    {
                        pPadList = new EPadList(m_nId, rct, bMarked);
                    }
                }
            }
            return pPadList;
        }
        public virtual EPartList CreateBoundedPartList(ERect rct, bool bMarked)
        {
            EPartList pPartList = null;
            // A valid ID builds the part list for the given area only on part layers.
            if (!invalidate())
            {
                pPartList = null;
            }
            else
            {
                unsafe
                {
                    int nId = m_nId;
                    // Only part layers pass this test, so surface layers return null here even
                    // though they get bounded pad and trace lists.
                    if (0 != (NativeApi.IsPartLayer(NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId))))
                    {
                        pPartList = new EPartList(m_nId, rct, bMarked);
                    }
                }
            }
            return pPartList;
        }
        unsafe public virtual bool IsOnThisPhysicalLayer(int nPhyLyr)
        {
            CGCDataLayer* pLayer;
            // False is returned after a failed check, and also when the layer is neither a drill
            // layer nor has physical layers.
            bool bOnLayer = false;
            if (invalidate())
            {
                int nId = m_nId;
                pLayer = NativeApi.GetLayer(NativeApi.GetDesign(), (uint)nId);
                // Drill layers are queried directly, even when HasPhysicalLayers would return zero
                // for them.
                if (0 != NativeApi.IsDrillLayer(pLayer)) //to be backwards compatible with old hooks -- GetLayerPhysicalLayers used to return 1 when
                //layer is drill
                {
                    // Only a state of exactly 1 counts as being on the physical layer; any other
                    // value gives false.
                    bOnLayer = (1 == NativeApi.GetPhysicalLayerState(pLayer, nPhyLyr));
                }
                else if (0 != NativeApi.HasPhysicalLayers(pLayer))
                {
                    bOnLayer = (1 == NativeApi.GetPhysicalLayerState(pLayer, nPhyLyr));
                }
            }
            return bOnLayer;
        }
        //Verifies that the layer is still in the design (ie not deleted or overwritten)
        private bool invalidate()
        {
            int nId;
            /* make sure ID is valid */
            bool bValid = true;
            // Reads the stored ID; every public member relies on this check before it turns the ID
            // into a layer pointer.
            nId = m_nId;
            /* MAX_HIPOINT_ARRAY = 1536 */
            if (nId < 0 || nId > 1536)
            {
                // Failing the check also shows an error message, so each member read on a wrapper
                // with a bad ID shows it again.
                Gf.DisplayPIErrMsg(12); /* design not specifed -- internal error */
                bValid = false;
            }
            return bValid;
        }
        protected virtual void Dispose (bool disposing)
        {
            // ReleaseLayer runs only on explicit disposal; a call with disposing false does
            // nothing.
            if (disposing)
            {
                ReleaseLayer();
            }
        }
        public void Dispose()
        {
            // Runs the same release path as a subclass override would, then tells the runtime no
            // finalizer call is needed for this object.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
