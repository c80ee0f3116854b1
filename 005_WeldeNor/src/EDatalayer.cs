/*
 * Presents one layer of the current job, identified only by the index m_nId rather than by a held
 * pointer. Each member that touches the layer fetches it afresh with
 * Module1.Getlayer(Module1.Getgeager(), id) and reads or changes it through a Module1 call. A new
 * wrapper starts with id -1 and stays invalid until the LayerID or LayerGroupText setter binds it.
 * Members call invalidate first; it accepts ids 0 through 1536 and otherwise shows error message
 * 12, so the member returns its default or PI_ERR.BAD_OBJECT. Tool numbers are shifted by one
 * between the native side and callers. Dispose runs an empty cleanup.
 */
using System;

namespace WeldeNor
{

public class EDatalayer : IDatalayer, IDisposable
{
        /// <summary>
        /// -1 marks an unbound wrapper; invalidate rejects it until a valid id is stored.
        /// </summary>
        private int m_nId = -1;
        private string m_sName;

        unsafe private CGCDataLayer* m_layer = null;
        /// <summary>
        /// Leaves the wrapper unbound; only the LayerID setter, directly or through LayerGroupText,
        /// can give it a layer.
        /// </summary>
        public EDatalayer()
        {

        }

        /// <summary>
        /// The body is empty, so disposing an EDatalayer changes nothing and the id stays usable
        /// afterwards.
        /// </summary>
        private void Cleanup_Datalayer()
        {

        }
        
        public virtual unsafe int ToolListNum
        {
		    get
                {
			int nNum = 0;

			if ( invalidate() )
                        {
				int id=m_nId;
				// Adds 1 to the native number so callers count tool lists from 1. E.g. native 0
				// reads as 1, while an invalid layer reads 0.
				nNum = (int)Module1.ToolListNum( Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) + 1;
			}//if

			return nNum;
		}//ToolListNum
	}

	public virtual unsafe GCB_TOOL_LIST_TYPE ToolListType
    	{
		get
                {
			int eType = 0;

			if ( invalidate() )
                        {
				int id=m_nId;
				// The native type is cast through int to GCB_TOOL_LIST_TYPE; an invalid layer
				// gives the enum's 0 value.
				eType = (int)Module1.ToolListType( Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
			}

			return (GCB_TOOL_LIST_TYPE)eType;
		}//ToolListType
	}

        public virtual bool IsEmpty
        {
                get
                {
                        bool bIsEmpty = false;
                        if (invalidate())
                        {
                                int id = m_nId;

                                unsafe
                                {
                                        CGCDataLayer* layer = Module1.Getlayer(Module1.Getgeager(), (uint)id);
                                        // True only when EmptyEtList returns 0 and both the
                                        // holes-top and data-top physical layers report empty. A
                                        // nonzero EmptyEtList result leaves false without checking
                                        // further.
                                        if (Module1.EmptyEtList(layer) == 0)
                                        {
                                                if (Module1.IsEmptyPhyLayer((ATL.hp*)(Module1.GetHolesTop(layer))) && Module1.IsEmptyPhyLayer((ATL.hp*)(Module1.GetDataTop(layer))))
                                                        bIsEmpty = true;
                                                else
                                                        bIsEmpty = false;
                                        }
                                }
                        }

                        return bIsEmpty;
                } 
        }

        public virtual bool HasData
        {
                get
                {
                        bool bHasData = false;
                        if (invalidate())
                        {
                                int id = m_nId;
                                unsafe
                                {
                                        CGCDataLayer* layer = Module1.Getlayer(Module1.Getgeager(), (uint)id);

                                        // Uses the opposite EmptyEtList test from IsEmpty: data is
                                        // counted only when EmptyEtList returns nonzero. It then
                                        // takes a nonzero polygon or area count, both queried with
                                        // arguments 0, 3, 0, as data.
                                        if (Module1.EmptyEtList(layer) != 0)
                                        {
                                                if (Module1.GetNumberOfPoly(layer, 0, 3, 0) != 0 || Module1.GetNumberOfArea(layer, 0, 3, 0) != 0)
                                                        bHasData = true;
                                                else
                                                        bHasData = false;
                                        }
                                }
                        }

                        return bHasData;
                } 
        }

        public virtual bool HasMarkedData
        {
                get
                {
                        bool bHasMarkedData = false;
                        if (invalidate())
                        {
                                int id = m_nId;
                                unsafe
                                {
                                        CGCDataLayer* layer = Module1.Getlayer(Module1.Getgeager(), (uint)id);

                                        if (Module1.EmptyEtList(layer) != 0)
                                        {
                                                // Same test as HasData, except that the first count
                                                // argument is 16 instead of 0.
                                                if (Module1.GetNumberOfPoly(layer, 16, 3, 0) != 0 || Module1.GetNumberOfArea(layer, 16, 3, 0) != 0)
                                                        bHasMarkedData = true;
                                                else
                                                        bHasMarkedData = false;
                                        }
                                }
                        }

                        return bHasMarkedData;
                } //HasMarkedData
        }

        public virtual bool HasNetData
        {
                get
                {
                        bool bHasNetData = false;
                        if (invalidate())
                        {
                                int id = m_nId;
                                unsafe
                                {
                                        // Any nonzero result from GetLayerIsHole reads as true; an
                                        // invalid layer reads false.
                                        bHasNetData =(Module1.GetLayerIsHole(Module1.Getlayer(Module1.Getgeager(), (uint)id)) == 0) ? false : true;
                                }
                        }

                        return bHasNetData;
                }
        }

        public virtual bool IsDrillRout
        {
                get
                {
                        bool bIsDrillRout = false;
                        if (invalidate())
                        {
                                int id = m_nId;
                                unsafe
                                {
                                        // Any nonzero result from IsDrillRoutLayer reads as true.
                                        bIsDrillRout = ( Module1.IsDrillRoutLayer(Module1.Getlayer(Module1.Getgeager(), (uint) id)) == 0) ? false : true;
                                }
                        }

                        return bIsDrillRout;
                } //IsDrillRout
        }

        internal virtual int LayerID
        {
                get
                {
                        // For an invalid wrapper this returns -1, after invalidate has shown its
                        // message.
                        int layerID = -1;
                        if (invalidate())
                        {
                                layerID = m_nId;
                        }

                        return layerID;
                }
                set
                {
                        // Values outside 0..1535 are ignored without any message, so the old id
                        // stays. E.g. setting 1600 or -1 leaves a bound layer bound and an unbound
                        // wrapper at -1.
                        if (value <= 1535 && value >= 0)
                                m_nId = value;
                }
        }


        public virtual GCB_COLOR TraceColor
        {
                get
                {
                        // For an invalid layer, -1 is cast to GCB_COLOR.
                        int nColor = -1;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        nColor = (int)Module1.GetTrLyrClr( Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                                }
                        }//if

                        return (GCB_COLOR)nColor;
                } //TraceColor
                set
                {
                        if ( invalidate() )
                        {
                                // The colour is written as its enum's int value; an invalid layer
                                // is left unchanged.
                                unsafe { Module1.SetTrLyrClr( Module1.Getlayer( Module1.Getgeager(), (uint)m_nId ), (int)value ); }
                        }
                }
        }

        public virtual GCB_COLOR PadColor
        {
                get
                {
                        int nColor = -1;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // Same pattern as TraceColor, reading the pad colour
                                        // instead.
                                        nColor = (int)Module1.GetPadLyrClr( Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                                }
                        }//if

                        return (GCB_COLOR)nColor;
                } //PadColor
                set
                {
                        if ( invalidate() )
                        {
                                unsafe { Module1.SetPadLyrClr( Module1.Getlayer( Module1.Getgeager(), (uint)m_nId ), (int)value ); }
                        }
                }
        }

        public virtual GCB_LAYER_EDIT_STATUS EditStatus
        {
                get
                {
                        // An invalid layer returns the enum's 0 value.
                        GCB_LAYER_EDIT_STATUS eStatus = 0;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        CGCDataLayer* p_layer=Module1.Getlayer(Module1.Getgeager(), (uint)id);
                                        // The edit test comes first, so an edit layer reads EDIT
                                        // whatever its visibility. Otherwise IsInvisibleLayer
                                        // returning 0 means VIEW, and any other value means
                                        // INVISIBLE.
                                        if ( Module1.IsEditLayer(p_layer) != 0 )
                                                eStatus = GCB_LAYER_EDIT_STATUS.EDIT;

                                        else
                                                eStatus = (Module1.IsInvisibleLayer(p_layer) == 0) ? GCB_LAYER_EDIT_STATUS.VIEW : GCB_LAYER_EDIT_STATUS.INVISIBLE;
                                }
                        }//if
                        return eStatus;
                }
                set
                {
                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        CGCDataLayer* p_layer=Module1.Getlayer(Module1.Getgeager(), (uint)id);
                                        // Any value other than EDIT or VIEW, including INVISIBLE,
                                        // makes the layer invisible.
                                        if ( value == GCB_LAYER_EDIT_STATUS.EDIT)
                                                Module1.SetEditLayer(p_layer);
                                        else
                                                if( value == GCB_LAYER_EDIT_STATUS.VIEW)
                                                        Module1.SetViewLayer(p_layer);
                                                else
                                                        Module1.SetInvisibleLayer(p_layer);
                                }
                        }//if
		}//EditStatus
        }

        public virtual bool Locked
        {
                get
                {
                        bool bLocked = false;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // Any nonzero LckLyrQ result reads as locked; the setter
                                        // passes 1 or 0 to LckLyr.
                                        bLocked =(Module1.LckLyrQ(Module1.Getlayer( Module1.Getgeager(), (uint)id ) )==0) ? false : true;
                                }
                        }//if

                        return bLocked;
                }
                set
                {
                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        Module1.LckLyr(Module1.Getlayer( Module1.Getgeager(), (uint)id ), ((value)? 1 : 0) );
                                }
                        }//if
                } //Locked
        }

        public virtual int PadAperNum
        {
                get
                {
                        int nNum = 0;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // Native tool numbers count from 0. Adding 1 here and
                                        // subtracting 1 in the setter keeps them 1-based for
                                        // callers, e.g. setting 3 stores 2 and reading then gives
                                        // 3.
                                        nNum = (int)Module1.GetLyrPadAperNum( Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) +1;
                                }
                        }//if

                        return nNum;
                } //PadAperNum
                set
                {
                        // The tool (from 1) the pads made next get.
                        if ( invalidate() )
                        {
                                unsafe { Module1.SetLyrPadAperNum( Module1.Getlayer( Module1.Getgeager(), (uint)m_nId ), value - 1 ); }
                        }
                }
        }

        public virtual int TraceAperNum
        {
                get
                {
                        int nNum = 0;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // Same 1-based shift as PadAperNum, applied to the trace
                                        // tool.
                                        nNum = (int)Module1.GetLyrTrAperNum( Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) +1;
                                }
                        }//if

                        return nNum;
                } //TraceAperNum
                set
                {
                        // The tool (from 1) the traces, arcs, boxes and texts made next get.
                        if ( invalidate() )
                        {
                                unsafe { Module1.SetLyrTrAperNum( Module1.Getlayer( Module1.Getgeager(), (uint)m_nId ), value - 1 ); }
                        }
                }

        }

        public virtual GCB_LAYER_PLATING Plating
        {
                get
                {
                        // Stays ERR_BAD_PLATING only when the layer is invalid.
                        GCB_LAYER_PLATING nType = GCB_LAYER_PLATING.ERR_BAD_PLATING;
                        if ( invalidate() )
                        {
                                unsafe
                                {
                                        CGCDataLayer* layer = Module1.Getlayer(Module1.Getgeager(), (uint)m_nId);
                                        // Both queries run with arguments 0, 3, 0. The surface
                                        // type is fetched every time but only matters when
                                        // IsThereAnyData reports nonzero.
                                        int bPlated = Module1.IsThereAnyData(layer, 0, 3, 0);
                                        int sType = Module1.GetPlatedSurfaceType(layer, 0, 3, 0);

                                        if (bPlated != 0)
                                        {
                                                // Surface type 0 gives PLATED_TOP; any other value
                                                // gives PLATED_BOTTOM.
                                                nType = (sType == 0) ? GCB_LAYER_PLATING.PLATED_TOP : GCB_LAYER_PLATING.PLATED_BOTTOM;
                                        }
                                        else
                                        {
                                                nType = GCB_LAYER_PLATING.UNPLATED;
                                        }
                                }
                        }//if
                        return nType;
                }
        }


        public virtual GCB_LAYER_POLARITY Polarity
        {
                get
                {
                        // When the layer is invalid, the fallback 22 is cast to
                        // GCB_LAYER_POLARITY.
                        int nPolarity = 22;

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        nPolarity = (int)Module1.GetLayerPolarity( Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                                }
                        }//if

                        return (GCB_LAYER_POLARITY)nPolarity;
                } //Polarity
                set
                {
                        if ( invalidate() )
                        {
                                // The polarity is written as its enum's int value.
                                unsafe { Module1.SetLayerPolarity( Module1.Getlayer( Module1.Getgeager(), (uint)m_nId ), (int)value ); }
                        }
                }

        }

        public virtual EDistance Xoffset
        {
                get
                {
                        EDistance d = new EDistance();

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // The native offset is a long, converted to a distance
                                        // with U_to_inch. An invalid layer returns a default
                                        // EDistance.
                                        long lValue = Module1.GetLyrsOffX(Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                                        d.Value = Module1.U_to_inch( Module1.Getgeager(), lValue);
                                }
                        }//if

                        return d;
                } //Xoffset

        }

        public virtual EDistance Yoffset
        {
                get
                {
                        EDistance d = new EDistance();

                        if ( invalidate() )
                        {
                                int id=m_nId;
                                unsafe
                                {
                                        // Same conversion as Xoffset, for the Y offset.
                                        long lValue = Module1.GetLyrsOffY(Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                                        d.Value = Module1.U_to_inch( Module1.Getgeager(), lValue);
                                }
                        }//if

                        return d;
                } //Yoffset
	}


        public virtual EPadList CreatePadList()
        {
                EPadList padList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // A list is made only when NoFeaturesOnThisLayer returns 0.
                                // Otherwise, as for an invalid layer, null is returned, so callers
                                // must check for it. The list receives the id, not a layer
                                // pointer.
                                if ( Module1.NoFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) == 0)
                                        padList = new EPadList(m_nId);
                        }
                }//if

                return padList;
        }

        public virtual ETraceList CreateTraceList()
        {
                ETraceList traceList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // Same rule as CreatePadList: a list only when
                                // NoFeaturesOnThisLayer returns 0, else null.
                                if ( Module1.NoFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) == 0)
                                        traceList = new ETraceList(m_nId);
                        }
                }//if

                return traceList;
        }

        public virtual EPartList CreatePartList()
        {
                EPartList partList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // Part lists use the reverse test: a list is made only when
                                // NoFeaturesOnThisLayer returns nonzero.
                                if ( Module1.NoFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) != 0)
                                        partList = new EPartList(m_nId);
                        }
                }//if

                return partList;
        }

        public virtual EStepAndRepeatList CreateStepAndRepeatList()
        {
                EStepAndRepeatList stepAndRepeatList = null;

                // No feature test here: any valid layer gets a step-and-repeat list.
                if ( invalidate() )
                        stepAndRepeatList = new EStepAndRepeatList(m_nId);

                return stepAndRepeatList;
        }


        public virtual void ClearStepAndRepeatList()
        {
                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // On an invalid layer nothing is cleared and no native call is
                                // made.
                                Module1.ClearStepRepeat(Module1.Getlayer( Module1.Getgeager(), (uint)id ) );
                        }
                }//if
        }


        public virtual ETraceList CreateBoundedTraceList(ERect rct, bool bMarked)
        {
                ETraceList traceList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // Bounded trace and pad lists test AnyFeaturesOnThisLayer instead,
                                // building a list when it returns nonzero. rct and bMarked go to
                                // the list's constructor along with the id.
                                if ( Module1.AnyFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) != 0)
                                        traceList = new ETraceList(m_nId, rct, bMarked);
                        }
                }//if

                return traceList;
        }

        public virtual EPadList CreateBoundedPadList(ERect rct, bool bMarked)
        {
                EPadList padList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                if ( Module1.AnyFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) != 0)
                                        padList = new EPadList(m_nId, rct, bMarked);
                        }
                }//if

                return padList;
        }

        public virtual EPartList CreateBoundedPartList(ERect rct, bool bMarked)
        {
                EPartList partList = null;

                if ( invalidate() )
                {
                        int id=m_nId;
                        unsafe
                        {
                                // Bounded part lists keep the NoFeaturesOnThisLayer-nonzero test
                                // of CreatePartList.
                                if ( Module1.NoFeaturesOnThisLayer(Module1.Getlayer( Module1.Getgeager(), (uint)id ) ) != 0)
                                        partList = new EPartList(m_nId, rct, bMarked);
                        }
                }//if

                return partList;
        }

	public virtual bool IsOnThisPhysicalLayer( int nPhyLyr)
	{
		bool bIsInLayer = false;

		if( invalidate() )
		{
                        int id=m_nId;
                        unsafe
			{
                                CGCDataLayer* p_layer=Module1.Getlayer( Module1.Getgeager(), (uint)id );
				// Only drill/rout and hole layers are tested against nPhyLyr, both with the same
				// native call. Any other layer returns false, and true requires a native result of
				// exactly 1.
				if( Module1.IsDrillRoutLayer( p_layer ) != 0 )
				{
					bIsInLayer = Module1.IsOnThisPhysicalLayer( p_layer, nPhyLyr) == 1;
				}//if
				else if( Module1.IsHoleLayer( p_layer )!= 0 )
				{
					bIsInLayer = Module1.IsOnThisPhysicalLayer( p_layer, nPhyLyr) == 1;
				}//else
			}
		}//if

		return bIsInLayer;
	}//IsOnThisPhysicalLayer



	//Private methods

        private bool invalidate()
        {
                bool bValid = true;

		int id=m_nId;

                // Accepts ids from 0 to 1536 inclusive; the initial -1 fails here.
                if ( id < 0 || id > 1536)
                {
                        // Passes message number 12 rather than a text.
                        Gf.DisplayPIErrMsg(12);
                        bValid = false;
                }//if

                return bValid;
        }


        protected virtual void Dispose(bool bDisposing)
        {
                if (bDisposing == true)
                {
                        // Runs Cleanup_Datalayer, whose body is empty, so no native state changes.
                        Cleanup_Datalayer();
                }
        }


        public void Dispose()
        {
                Dispose(bDisposing: true);
                GC.SuppressFinalize(this);
                // Keeps the wrapper reachable until disposal has finished.
                GC.KeepAlive(this);
        }




        public virtual string Name
        {
                get
                {
                        string sName = null;
                        if (invalidate())
                        {
                                // An invalid layer returns null.
                                unsafe { sName = Module1.GetLayerName(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)); }
                        }
                        return sName;
                }
                set
                {
                        if (invalidate())
                        {
                                // The name is passed as given; on an invalid layer nothing is
                                // written.
                                unsafe { Module1.SetLayerName(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), value); }
                        }
                }
        }

        /// <summary>
        /// The group text that selects this one layer by its place ("P2.1", "U.3", "H.1"); setting it
        /// binds the wrapper to the first layer the text selects (no layer leaves the id unchanged).
        /// </summary>
        public virtual string LayerGroupText
        {
                get
                {
                        string sText = null;
                        if (invalidate())
                        {
                                unsafe { sText = Module1.GetLayerGroupText(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)); }
                        }
                        return sText;
                }
                set
                {
                        // Skips invalidate so it can bind a wrapper whose id is still -1. The
                        // found id goes through the LayerID setter, whose 0..1535 range check
                        // decides whether it is kept.
                        unsafe { LayerID = Module1.LayerGroupNthId(Module1.Getgeager(), value, 1); }
                }
        }

        // Layer facts.

        /// <summary>The file the layer was loaded from ("" for a layer made in the editor).</summary>
        public virtual unsafe string FileName
        {
                // An invalid layer returns null rather than a string.
                get { return invalidate() ? Module1.GetLyrFileName(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)) : null; }
        }

        /// <summary>An identifier that stays with the layer while it is moved or renamed.</summary>
        public virtual unsafe string GUID
        {
                get { return invalidate() ? Module1.GetLyrGuid(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)) : null; }
        }

        /// <summary>The text the editor shows for the layer: its name.</summary>
        public virtual string TextDescription
        {
                // Reads through Name, so it shares Name's null result and message for an invalid
                // layer.
                get { return Name; }
        }

        /// <summary>
        /// The layer's number in its area: for a data layer (type PHYSICAL) its physical layer, for a
        /// hole/rout (ROUT) or unassigned (UNASSIGNED) layer its position there; 0 for an invalid id.
        /// </summary>
        public virtual unsafe int GetPhysicalLayerNum(ref GCB_LAYER_TYPE eType)
        {
                if (!invalidate())
                        return 0;
                int type;
                // The type comes back through a pointer to a local. eType is written only on a
                // valid layer; on an invalid one it keeps the caller's value and 0 is returned.
                int num = Module1.GetLyrPhysNum(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), &type);
                eType = (GCB_LAYER_TYPE)type;
                return num;
        }

        /// <summary>True when parts lie on the layer.</summary>
        public virtual unsafe bool IsPartLayer()
        {
                // && short-circuits, so an invalid layer never reaches LyrHasParts and returns
                // false.
                return invalidate() && Module1.LyrHasParts(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)) != 0;
        }

        /// <summary>
        /// Gives the layer tool list nList (from 1, as ToolListNum reads it). The list's kind follows
        /// the layer (aperture list, or rack on a hole/rout layer), and a list too short for the
        /// layer's tools is left so, whatever eAction asks.
        /// </summary>
        public virtual unsafe PI_ERR SetToolList(GCB_TOOL_LIST_TYPE eType, int nList, GCB_TOO_FEW_TOOLS_ACTION eAction = GCB_TOO_FEW_TOOLS_ACTION.OK)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // Only the layer and nList reach native code, and nList is passed unchanged. The
                // native status becomes a PI_ERR through Gf.PlugInErrVal.
                return Gf.PlugInErrVal(Module1.SetLyrToolList(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), nList));
        }

        /// <summary>Takes the layer and its data out of the job. bNoPrompt: the stand-in never asks.</summary>
        public virtual unsafe PI_ERR Unload(bool bNoPrompt = true)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // bNoPrompt is not passed on; the native status becomes a PI_ERR through
                // Gf.PlugInErrVal.
                return Gf.PlugInErrVal(Module1.UnloadLayer(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId)));
        }

        // New features, in job units. The layer's current tools are used: PadAperNum for pads,
        // TraceAperNum for traces, arcs, boxes and texts. What is made comes marked.

        /// <summary>A pad at x,y. nShape (pad shape or polarity choice) keeps the aperture's own.</summary>
        public virtual PI_ERR CreatePad(EDistance x, EDistance y, int nShape = 0)
        {
                // Unwraps the distances and forwards, so both overloads share one validity check
                // and one native call.
                return CreatePad(x.Value, y.Value, nShape);
        }

        public virtual unsafe PI_ERR CreatePad(double x, double y, int nShape = 0)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // x, y and nShape reach LayerCreatePad as given.
                return Gf.PlugInErrVal(Module1.LayerCreatePad(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), x, y, nShape));
        }

        /// <summary>A trace from x1,y1 to x2,y2. nMode (how it joins the marked set) has nothing to choose here.</summary>
        public virtual unsafe PI_ERR CreateTrace(EDistance x1, EDistance y1, EDistance x2, EDistance y2, int nMode = 0)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // The four coordinates go as raw doubles, and nMode is forwarded unchanged.
                return Gf.PlugInErrVal(Module1.LayerCreateTrace(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), x1.Value, y1.Value, x2.Value, y2.Value, nMode));
        }

        /// <summary>An arc about xc,yc from x1,y1 to x2,y2 in direction eDir.</summary>
        public virtual unsafe PI_ERR CreateArc(EDistance xc, EDistance yc, EDistance x1, EDistance y1, EDistance x2, EDistance y2, GCB_DIRECTION eDir)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // Direction goes to native code as 1 for CW and 0 for any other value.
                return Gf.PlugInErrVal(Module1.LayerCreateArc(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), xc.Value, yc.Value, x1.Value, y1.Value, x2.Value, y2.Value, eDir == GCB_DIRECTION.CW ? 1 : 0));
        }

        /// <summary>
        /// The outline of the box with corners x1,y1 and x2,y2, as four traces in direction eDir. The
        /// stand-in draws square corners whatever eType and dSize (chamfer or corner radius) ask.
        /// </summary>
        public virtual unsafe PI_ERR CreateBox(EDistance x1, EDistance y1, EDistance x2, EDistance y2, GCB_DIRECTION eDir, GCB_BOX_TYPE eType, EDistance dSize)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // eType goes as its int value and dSize as its raw double, alongside the 1/0
                // direction flag.
                return Gf.PlugInErrVal(Module1.LayerCreateBox(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), x1.Value, y1.Value, x2.Value, y2.Value, eDir == GCB_DIRECTION.CW ? 1 : 0, (int)eType, dSize.Value));
        }

        /// <summary>
        /// The text sText from x,y, dHeight high, turned by dRotation degrees, mirrored when bMirror,
        /// each character dWidthRatio * dHeight wide, in font eFont. The stand-in keeps no stroke width
        /// (dLineWidth) or spacing (dSpacing); bOption has nothing to choose here.
        /// </summary>
        public virtual unsafe PI_ERR CreateText(string sText, EDistance x, EDistance y, EDistance dHeight, double dRotation, bool bMirror, GCB_FONT eFont,
                                                bool bOption, EDistance dLineWidth, double dWidthRatio, double dSpacing)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // LayerCreateText receives nine values: layer, text, x, y, height, rotation, the
                // mirror flag as 1 or 0, width ratio, and the font as its int value.
                return Gf.PlugInErrVal(Module1.LayerCreateText(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), sText, x.Value, y.Value, dHeight.Value, dRotation, bMirror ? 1 : 0, dWidthRatio, (int)eFont));
        }

        /// <summary>Adds a step-and-repeat copy of the layer's data at offset dx,dy under eCond, marked when bMarked.</summary>
        public virtual unsafe PI_ERR AddStepAndRepeat(GCB_STEP_AND_REPEAT_CONDITION eCond, double dx, double dy, bool bMarked)
        {
                if (!invalidate())
                        return PI_ERR.BAD_OBJECT;
                // The condition goes as its int value and bMarked as 1 or 0; dx and dy go as raw
                // doubles.
                return Gf.PlugInErrVal(Module1.LayerAddStepRepeat(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), (int)eCond, dx, dy, bMarked ? 1 : 0));
        }

        /// <summary>The bounds of the layer's data with its tools' sizes (all 0 for an empty layer).</summary>
        public virtual ERect GetLayerExtents()
        {
                // Asks the shared helper for flag 0, the extents with tool sizes.
                return Extents(0);
        }

        /// <summary>The bounds of the centre lines of the layer's data, leaving out the tools' sizes.</summary>
        public virtual ERect CenterLineExtents()
        {
                // Asks the shared helper for flag 1, the centre-line extents.
                return Extents(1);
        }

        private unsafe ERect Extents(int bCenterLine)
        {
                ERect rct = new ERect();
                // An invalid layer returns a default ERect without calling native code.
                if (invalidate())
                {
                        // GetLyrExtents writes four doubles into this stack buffer, which lives
                        // only for this call. They are handed to rct.Set in the order received.
                        double* ext = stackalloc double[4];
                        Module1.GetLyrExtents(Module1.Getlayer(Module1.Getgeager(), (uint)m_nId), bCenterLine, ext);
                        rct.Set(ext[0], ext[1], ext[2], ext[3]);
                }
                return rct;
        }
}//EDatalayer.cs

} //namespace WeldeNor
