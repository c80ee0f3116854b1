/*
 * Wraps a native plug-in DFM error list in a disposable managed object and adds a small holder for
 * a measurement between two points. EDFMErrList owns one native list pointer, which its
 * constructors allocate and fill through Module1 and which Dispose releases. Each member first
 * calls invalidate, which shows a message and falls back to a zero, false, empty or default result
 * when the pointer is null. Status codes from most native calls are turned into PI_ERR values
 * before they are returned. EMeasure only stores two points, a distance and a length, and its
 * Dispose releases nothing.
 */
using System;

using WeldeNor;

namespace WeldeNor
{
    public partial class EDFMErrList : IDisposable
    {
        /// <summary>
        /// Owns the native list. It is null when allocation failed or after Dispose, and every
        /// member checks it through invalidate.
        /// </summary>
        unsafe private PlugInDFMErrorList* m_errPtr;


        public unsafe EDFMErrList(EDFMErrList eErrList)
        {
            // A raw 64-byte block that the native assignment fills from the source list's native
            // data. The same size is passed to delete if that assignment throws.
            PlugInDFMErrorList *tmpPtr = (PlugInDFMErrorList*)Module1.@new(64ul);

            try
            {
                // A null block leaves m_errPtr null, so the object is still built but every later
                // member reports it as invalid.
                if (null!=tmpPtr)
                    this.m_errPtr = Module1.PlugInDFMErrorList_assigopt(tmpPtr , eErrList.m_errPtr);
                else
                    this.m_errPtr = null;
            }
            catch
            {
                // The native assignment threw, so the block it never took over is freed before the
                // exception is rethrown.
                Module1.delete((void*)tmpPtr, 64ul);
                throw;
            }		

	        // Keeps this wrapper reachable until construction has finished with the native
	        // pointer.
	        GC.KeepAlive(this);	
        }

        /// <summary>
        /// Follows the same allocation and failure path as the copy constructor, but fills the
        /// block from the native default list.
        /// </summary>
        unsafe public EDFMErrList()
        {
            PlugInDFMErrorList *tmpPtr = (PlugInDFMErrorList*)Module1.@new(64ul);

            try
            {	
                if(null!=tmpPtr)
                    this.m_errPtr = Module1.PlugInDFMErrorList_assigopt(tmpPtr , Module1.PlugInDFMErrorList_default());					
                else
                    this.m_errPtr = null;
            }
            catch
            {
                Module1.delete((void*)tmpPtr, 64ul);
                throw;
            }			

	        GC.KeepAlive(this);
        }
        public virtual EDFMErrList Clone
        {
            get
            {
                // A valid list is copied through the copy constructor. An invalid one yields a
                // fresh default list rather than null.
                if(invalidate())
                    return new EDFMErrList(this);
                else
                    return new EDFMErrList();
             
            }
        }

        public virtual unsafe int NErrs
        {
            get
            {
                // Stays 0 when the pointer is null, so an invalid list looks empty.
                int nCount=0;

                if(invalidate())
                    nCount = Module1.PlugInDFMErrorList_nErrs(m_errPtr);
                GC.KeepAlive(this);
                return nCount; 
            }
        }
        public virtual unsafe int DFMRun
        {
            set
            { 
                // On an invalid list the value is dropped once the message has been shown.
                if(invalidate())
                    Module1.PlugInDFMErrorList_nDFMRun_set(m_errPtr, value);
                GC.KeepAlive(this);
            }
            get
            {
                int nDFMRun=0;
                if(invalidate())
                    nDFMRun = Module1.PlugInDFMErrorList_nDFMRun_get(m_errPtr);

                GC.KeepAlive(this);
                return nDFMRun;
            }
        }
        public virtual unsafe EDFMErrList Append(EDFMErrList eErrList)
        {
            if(invalidate())
            {
                PlugInDFMErrorList* pErrList = eErrList.m_errPtr;
                // Links the other list's native error chain onto this list's chain, so this list
                // itself changes. The returned object is a separate wrapper built from the changed
                // list.
                Module1.LinkedList_PlugInError_append(
                    (NativeErrNode*)Module1.PlugInDFMErrorList_errList_get(m_errPtr), 
                    (NativeErrNode*)Module1.PlugInDFMErrorList_errList_get(pErrList)
                    );
                return new EDFMErrList(this);
            }
            else			
                return new EDFMErrList();
        }

        public virtual unsafe EDFMErr GetNthErr(int nth)
        {
            if(invalidate())
            {
                // The public index is 1-based, so nth 1 asks the native list for element 0.
                // RemoveErr, MarkErr and UnMarkErr pass nth through unchanged.
                EDFMErr dfmErr =new EDFMErr(Module1.PlugInDFMErrorList_nthErr(
                    m_errPtr, 
                    nth - 1));

                GC.KeepAlive(this);
                return dfmErr;
            }
            else
                return new EDFMErr();
        }
        public virtual unsafe void RemoveErr(int nth)
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_removeErr(m_errPtr, nth);

            GC.KeepAlive(this);
        }
        public virtual unsafe void RemoveAllErrs()
        {
            // Works on the native error chain directly, with the range 0 to -1, rather than
            // through a PlugInDFMErrorList call. The list object and its pointer stay in place
            // afterwards.
            if(invalidate())
                Module1.LinkedList_PlugInError_remove(
                    (NativeErrNode*)Module1.PlugInDFMErrorList_errList_get(m_errPtr),
                    0L,
                    -1L);

            GC.KeepAlive(this);
        }

        public virtual unsafe void MarkErr(int nth)
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_markErr(m_errPtr, nth);

            GC.KeepAlive(this);
        }
        public virtual unsafe void UnMarkErr(int nth)
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_unmarkErr(m_errPtr, nth);

            GC.KeepAlive(this);
        }
        public virtual unsafe void MarkAllErrs()
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_markAllErrs(m_errPtr);

            GC.KeepAlive(this);
        }
        public virtual unsafe void UnmarkAllErrs()
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_unmarkAllErrs(m_errPtr);

            GC.KeepAlive(this);
        }

        public virtual unsafe PI_ERR UpdateToGWK()
        {
            // Stays 0 when the list is invalid, and it is still converted to a PI_ERR.
            int nFail = 0;
            if(invalidate())
                nFail= Module1.PlugInDFMErrorList_updateToGWK(m_errPtr);

            PI_ERR eError = Gf.PlugInErrVal(nFail);
            GC.KeepAlive(this);

            return eError;
        }

        public virtual unsafe PI_ERR AcquireAllErrs()
        {
            int nFail = 0;
            if(invalidate())
                nFail= Module1.PlugInDFMErrorList_acquireAllErrs(m_errPtr);

            PI_ERR eError = Gf.PlugInErrVal(nFail);
            GC.KeepAlive(this);

            return eError;
        }
        public virtual unsafe PI_ERR AcquireCheckers(GCB_DFM_CHECK nCheckID)
        {
            int nFail = 0;
            if(invalidate())
                nFail= Module1.PlugInDFMErrorList_acquireCheckers(m_errPtr, (uint)nCheckID);

            PI_ERR eError = Gf.PlugInErrVal(nFail);         
            GC.KeepAlive(this);
            
            return eError;
        }

        public virtual unsafe void GetErrFromGrid(bool bSelect)
        {
            if(invalidate())
                Module1.PlugInDFMErrorList_getErrFromGrid(m_errPtr, bSelect);

            GC.KeepAlive(this);
        }

        public virtual unsafe bool UpdateFixedErrs(GCB_DFM_CHECK nCheckID)
        {
            bool bUpdate = false;
            if(invalidate())
                bUpdate = Module1.PlugInDFMErrorList_updateFixedErrs(m_errPtr, (uint)nCheckID);

            GC.KeepAlive(this);			
            return bUpdate;
        }
        public virtual unsafe int UpdateNewID(int nOldID1, int nNewID1, int nOldID2, int nNewID2)
        {
            int nFail = 0;
            // Unlike the Acquire members, this returns the raw native int without converting it to
            // PI_ERR, and returns 0 when the list is invalid.
            if(invalidate())
                nFail = Module1.PlugInDFMErrorList_updateNewID(
                    m_errPtr, 
                    nOldID1, 
                    nNewID1, 
                    nOldID2, 
                    nNewID2);


            GC.KeepAlive(this);			
            return nFail;

        }
        public virtual unsafe PI_ERR AcquireCatErrs(GCB_DFM_CATEGORY nCategory)
        {
            int nFail=0;
            if(invalidate())
                nFail= Module1.PlugInDFMErrorList_acquireCatErrs(
                    m_errPtr, 
                    (int)(nCategory)
                    );

            PI_ERR eError = Gf.PlugInErrVal(nFail);
            GC.KeepAlive(this);
            
            return eError;
        }

        public virtual unsafe int AutoUpdateLayerIDs()
        {
            int nChanged = 0;

            if(invalidate())
                nChanged = Module1.PlugInDFMErrorList_AutoUpdateLayerIDs(m_errPtr);

            GC.KeepAlive(this);
            return  nChanged;			
        }
        /// <summary>
        /// Returns true when the native pointer is non-null. On null it shows a message to the user
        /// and returns false, so callers skip the native call and return their fallback.
        /// </summary>
        unsafe private bool invalidate()
        {
            bool ret = true;
            if(null==m_errPtr)
            {
                Gf.DisplayPIErrMsg("Invalid EDFMErrList object.");
                ret = false;
            }
            GC.KeepAlive(this);
            return ret;
        }

        protected virtual void Dispose(bool disposing)
        {
            // Only the disposing path frees native memory. A false argument releases nothing.
            if (disposing)
            {
                ReleaseNative();
            }
        }

        unsafe private void ReleaseNative()
        {
            // Frees the native list, then nulls the pointer so later members take the invalid path
            // instead of touching freed memory.
            Module1.DisposePlugInDfmErrorList(m_errPtr, 1);
            m_errPtr = null;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }

    }

    public class EMeasure : IDisposable
    {
        private EPoint  m_Point1;
        private EPoint  m_Point2;
        private EDistance m_dist;
        private EDistance m_Length;
        /// <summary>
        /// Builds new EPoint and EDistance objects from each of the source's fields rather than
        /// sharing the source's references.
        /// </summary>
        public EMeasure(EMeasure eMeasure)
        {
            this.m_Point1 = new EPoint(eMeasure.m_Point1);
            this.m_Point2 = new EPoint(eMeasure.m_Point2);
            this.m_dist = new EDistance(eMeasure.m_dist);
            this.m_Length = new EDistance(eMeasure.m_Length);
        }

        unsafe public EMeasure()
        {
            // Both points start at (0, 0) and both distances at 0.0.
            this.m_Point1 = new EPoint(new EDistance(0.0), new EDistance(0.0));
            this.m_Point2 = new EPoint(new EDistance(0.0), new EDistance(0.0));
            this.m_dist = new EDistance(0.0);
            this.m_Length = new EDistance(0.0);
        }

        public virtual EPoint FirstPoint
        {
            get	{	return this.m_Point1;	}
        }
        public virtual EPoint SecondPoint
        {
            get	{	return this.m_Point2;	}
        }
        public virtual EDistance Distance
        {
            get	{	return this.m_dist;	}
        }
        public virtual EDistance Length
        {
            get	{	return this.m_Length;	}
        }
        /// <summary>
        /// Nothing native is held here, so there is nothing to release.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
