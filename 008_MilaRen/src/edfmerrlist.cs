using System;
using System.Linq;

namespace MilaRen
{
    /// <summary>
    /// 	This class is a wrapper around a native object. 
    /// 	
    /// 	The object that represents a list of DFM violations (errors), 
    /// 	each represented by an <see cref="EDFMErr"/> instance.
    /// </summary>
    public partial class EDFMErrList : IDisposable
    {
        /// <summary>
        /// Shared by both constructors; the copy constructor reads this field from the source list
        /// directly.
        /// </summary>
        private unsafe PlugInDFMErrorList* m_errPtr = null;

        ///<summary>
        ///<para>
        ///A copy constructor which builds a copy of the given list.
        ///</para>
        ///</summary>
        ///<param name="eErrList">item to copy</param>
        public unsafe EDFMErrList(EDFMErrList eErrList)
        {
            // 64-byte block built by ekt from the source's native list; eErrList must not be null,
            // because its field is read without any check.
            PlugInDFMErrorList* pMem = (PlugInDFMErrorList*)Module1.@new((ulong)64);
            bool bConstructed = false;
            PlugInDFMErrorList* pList;
            try
            {
                // The source pointer is used as it stands, so copying an invalid list passes null
                // to the native copy.
                pList = (pMem != null) ? (PlugInDFMErrorList*)Module1.ekt(pMem, eErrList.m_errPtr) : null;
                bConstructed = true;
            }
            finally
            {
                // If the native copy throws, the raw block is freed and the field is never set.
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, (ulong)64);
                }
            }
            m_errPtr = pList;
            System.GC.KeepAlive(this);
        }

        ///<summary>
        ///<para>
        ///Default constructor.
        ///</para>
        ///</summary>
        public unsafe EDFMErrList()
        {
            PlugInDFMErrorList* pMem = (PlugInDFMErrorList*)Module1.@new((ulong)64);
            bool bConstructed = false;
            PlugInDFMErrorList* pList;
            try
            {
                // Built the same way as the copy constructor, but from eky() rather than another
                // list.
                pList = (pMem != null) ? (PlugInDFMErrorList*)Module1.ekt(pMem, Module1.eky()) : null;
                bConstructed = true;
            }
            finally
            {
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, (ulong)64);
                }
            }
            m_errPtr = pList;
            System.GC.KeepAlive(this);
        }

        ///<summary>
        ///	Returns a copy of this list, or an empty list if this object is invalid.
        /// </summary>
        public virtual EDFMErrList Clone
        {
            get
            {
                if (invalidate())
                {
                    return new EDFMErrList(this);
                }
                else
                {
                    return new EDFMErrList();
                }
            }
        }

        ///<summary>
        ///<para>
        ///	Retrieves number of DFM errors found by the last DFM run
        ///	or last explicit <see cref="AcquireAllErrs"/> call.
        ///</para>
        ///</summary>
        public virtual unsafe int NErrs
        {
            get
            {
                int nRetVal = 0;
                if (invalidate())
                {
                    // Reflects only what was last acquired into this list, not the checker's live
                    // state.
                    nRetVal = Module1.gix(m_errPtr);
                }
                System.GC.KeepAlive(this);
                return nRetVal;
            }
        }
        ///<summary>
        ///<para>
        ///	Retrieves and Sets which DFM run these errors belong to.
        ///</para>
        /// </summary>
        public virtual unsafe int DFMRun
        {
            get
            {
                int nRetVal = 0;
                if (invalidate())
                {
                    nRetVal = Module1.gir(m_errPtr);
                }
                System.GC.KeepAlive(this);
                return nRetVal;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gis(m_errPtr, value);
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Appends the errors of the given list to the end of this list and returns a copy of this list.
        /// </para>
        ///</summary>
        ///<param name="eErrList">object to append.</param>
        public virtual unsafe EDFMErrList Append(EDFMErrList eErrList)
        {
            if (invalidate())
            {
                // eErrList is not checked; a null argument throws and an invalid one passes a null
                // native list to the append.
                PlugInDFMErrorList* other = eErrList.m_errPtr;
                // Appends in place, so this list is changed; the return value is a separate copy
                // that the caller must dispose as well.
                Module1.emq((aee*)Module1.gje(m_errPtr), (aee*)Module1.gje(other));
                return new EDFMErrList(this);
            }
            // An invalid list leaves both lists unchanged and returns a new empty list, which
            // skips the KeepAlive at the end.
            return new EDFMErrList();
        }
        ///<summary>
        ///<para>
        ///	Removes an item from this list given the index of the item in the list.
        ///</para>
        ///</summary>
        ///<param name="nth">index of the item to remove.</param>
        public virtual unsafe void RemoveErr(int nth)
        {
            if (invalidate())
            {
                // nth goes to native code unchanged; no bounds check happens here.
                Module1.gjd(m_errPtr, nth);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Removes all DFM errors in this list.
        /// </para>
        ///</summary>
        public virtual unsafe void RemoveAllErrs()
        {
            if (invalidate())
            {
                // The range 0 to -1 is passed to clear every element of the list.
                Module1.eqd((aee*)Module1.gje(m_errPtr), (long)0, (long)-1);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Marks an item in this list given the index of the item in the list.
        ///</para>
        ///</summary>
        ///<param name="nth">index of the item to mark.</param>
        public virtual unsafe void MarkErr(int nth)
        {
            if (invalidate())
            {
                Module1.gjc(m_errPtr, nth);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Unmarks an item in this list given the index of the item in the list.
        ///</para>
        ///</summary>
        ///<param name="nth">index of the item to unmark.</param>
        public virtual unsafe void UnMarkErr(int nth)
        {
            if (invalidate())
            {
                Module1.gjb(m_errPtr, nth);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Marks all items in this list.
        ///</para>
        ///</summary>
        public virtual unsafe void MarkAllErrs()
        {
            if (invalidate())
            {
                Module1.gja(m_errPtr);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Unmark all items in this list.
        ///</para>
        ///</summary>
        public virtual unsafe void UnmarkAllErrs()
        {
            if (invalidate())
            {
                Module1.giz(m_errPtr);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Updates the display with the errors in this list.
        ///</para>
        ///</summary>
        public virtual unsafe PI_ERR UpdateToGWK()
        {
            int nRetVal = 0;
            if (invalidate())
            {
                nRetVal = Module1.giw(m_errPtr);
            }
            // The raw native result is turned into a PI_ERR; an invalid object maps 0 to a PI_ERR
            // value.
            PI_ERR nErr = Gf.PlugInErrVal(nRetVal);
            System.GC.KeepAlive(this);
            return nErr;
        }
        ///<summary>
        ///<para>
        ///	Retrieves all the errors generated by the last dfm run.
        ///	May be called after calling <see cref="EDFMChecker.Execute"/> to 
        ///	acquire all the errors generated by the last DFM run.
        ///</para>
        ///</summary>
        public virtual unsafe PI_ERR AcquireAllErrs()
        {
            int nRetVal = 0;
            if (invalidate())
            {
                // Reads what the last Execute produced, so call it after Execute; calling it
                // earlier reads older or empty results.
                nRetVal = Module1.giv(m_errPtr);
            }
            PI_ERR nErr = Gf.PlugInErrVal(nRetVal);
            System.GC.KeepAlive(this);
            return nErr;
        }
        ///<summary>
        ///<para>
        ///	Acquires the DFM errors of the specified check.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">designates which errors to acquire</param>
        public virtual unsafe PI_ERR AcquireCheckers(GCB_DFM_CHECK nCheckID)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                nRetVal = Module1.giu(m_errPtr, (uint)nCheckID);
            }
            PI_ERR nErr = Gf.PlugInErrVal(nRetVal);
            System.GC.KeepAlive(this);
            return nErr;
        }
        ///<summary>
        ///<para>
        ///	Acquires the DFM errors of all checks in the given category.
        ///</para>
        /// </summary>
        ///<param name="nCategory">which category of checker results to acquire</param>
        public virtual unsafe PI_ERR AcquireCatErrs(GCB_DFM_CATEGORY nCategory)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                nRetVal = Module1.git(m_errPtr, (int)nCategory);
            }
            PI_ERR nErr = Gf.PlugInErrVal(nRetVal);
            System.GC.KeepAlive(this);
            return nErr;
        }
        ///<summary>
        ///<para>
        ///	Update any DFM errors fixed.
        /// </para>
        ///</summary>
        ///<param name="nCheckID">identifies which checker to update.</param>
        /// <seealso cref="UpdateToGWK"/>
        public virtual unsafe bool UpdateFixedErrs(GCB_DFM_CHECK nCheckID)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // The native result is used directly as bool; an invalid object gives false.
                bRetVal = Module1.gin(m_errPtr, (uint)nCheckID);
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Updates the entity numbers for database entities.
        ///</para>
        /// </summary>
        /// <remarks>
        ///	This function is useful if lines/parts/traces etc. are deleted and added and the 
        ///	error list needs to be updated.
        ///</remarks>
        ///<param name="nOldID1">entity id to search for and replace (usually from an old geometry that was deleted)</param>
        ///<param name="nNewID1">entity id that will replace nOldID1's entity id (usually from a new geometry that was added)</param>
        ///<param name="nOldID2">entity id to search for and replace (usually from an old geometry that was deleted)</param>
        ///<param name="nNewID2">entity id that will replace nOldID2's entity id (usually from a new geometry that was added)</param>
        ///<returns>the number of replacements that were made</returns>
        public virtual unsafe int UpdateNewID(int nOldID1, int nNewID1, int nOldID2, int nNewID2)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                // Both id pairs are replaced in one pass; the native call returns the replacement
                // count, which is 0 for an invalid list.
                nRetVal = Module1.gio(m_errPtr, nOldID1, nNewID1, nOldID2, nNewID2);
            }
            System.GC.KeepAlive(this);
            return nRetVal;
        }

        /// <summary>
        /// Returns true when usable; on a null pointer it shows a message and returns false.
        /// </summary>
        private unsafe bool invalidate()
        {
            bool retval = true;

            if (m_errPtr == (PlugInDFMErrorList*)0)
            {
                Gf.DisplayPIErrMsg("Invalid EDFMErrList object.");
                retval = false;
            }
            System.GC.KeepAlive(this);
            return retval;
        }

        /// <summary>
        ///Gets the DFM errors associated with the geometries in the current selection set.
        /// </summary>
        ///<param name="bSelect">TRUE to get the errors associated with the selected geometries, FALSE otherwise.</param>
        public virtual unsafe void GetErrFromGrid(bool bSelect)
        {
            if (invalidate())
            {
                // bSelect goes to native code as a managed bool without the 1/0 conversion used
                // elsewhere.
                Module1.giq(m_errPtr, bSelect);
            }
            System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Native cleanup through jpl runs only when disposing is true.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jpl();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
