using System;

namespace MilaRen
{
    /// <summary>
    /// 		This class is a wrapper around a native object. 
    /// 	
    /// 	An object that represents a single DFM violation and provides access to
    /// 	the information about it such as the features involved, the check type,
    /// 	the magnitude of the violation, and whether the error has been approved.
    /// </summary>
    public partial class EDFMErr : IDisposable
    {
        /// <summary>
        /// Set either by the constructor or by setPIDFMError; null marks the wrapper as invalid.
        /// </summary>
        private unsafe PlugInDFMError* m_errPtr = null;

        ///<summary>
        ///<para>
        /// Default Constructor.
        ///</para>
        ///</summary>
        public unsafe EDFMErr()
        {
            // Raw 312-byte block that the native constructor initializes in place; the same size
            // must be passed to delete.
            PlugInDFMError* pMem = (PlugInDFMError*)Module1.@new((ulong)312);
            bool bConstructed = false;
            PlugInDFMError* pErr;
            try
            {
                pErr = (pMem != null) ? (PlugInDFMError*)Module1.ekp(pMem) : null;
                bConstructed = true;
            }
            finally
            {
                // The block is freed only if the native constructor threw before ownership passed
                // to m_errPtr.
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, (ulong)312);
                }
            }
            m_errPtr = pErr;
            System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Replaces the pointer without freeing the old one or checking for null, so ownership of
        /// ptPIErr is up to the caller.
        /// </summary>
        private unsafe void setPIDFMError(PlugInDFMError* ptPIErr)
        {
            m_errPtr = ptPIErr;
        }

        ///<summary>
        ///<para>
        ///	Returns a copy of this DFM error, or an empty one if this object is invalid.
        ///</para>
        ///</summary>
        public virtual EDFMErr Clone
        {
            get
            {
                // An invalid source yields a fresh default error instead of a copy.
                if (invalidate())
                {
                    return new EDFMErr(this);
                }
                else
                {
                    return new EDFMErr();
                }
            }
        }

        ///<summary>
        ///<para>
        ///	Get the severity of the DFM error. 
        ///	
        ///	Severity levels can be one of: RED, YELLOW or GREEN.
        ///</para>
        ///</summary>
        public virtual unsafe GCB_DFM_SEVERITY Severity
        {
            get
            {
                GCB_DFM_SEVERITY nRetVal = GCB_DFM_SEVERITY.NONE;
                if (invalidate())
                {
                    // The native value is narrowed to short before the switch. Any value other
                    // than RED, YELLOW or GREEN falls through, and the result stays NONE.
                    switch ((GCB_DFM_SEVERITY)(short)(int)Module1.ggl(Module1.gjq(m_errPtr)))
                    {
                        case GCB_DFM_SEVERITY.RED:
                            {
                                nRetVal = GCB_DFM_SEVERITY.RED;
                                break;
                            }
                        case GCB_DFM_SEVERITY.YELLOW:
                            {
                                nRetVal = GCB_DFM_SEVERITY.YELLOW;
                                break;
                            }
                        case GCB_DFM_SEVERITY.GREEN:
                            {
                                nRetVal = GCB_DFM_SEVERITY.GREEN;
                                break;
                            }
                    }
                }
                System.GC.KeepAlive(this);
                return nRetVal;
            }
        }
        ///<summary>
        ///<para>
        ///	Returns the type of the DFM error. 
        ///</para>
        ///</summary>
        public virtual unsafe PI_DFM_ERR Type
        {
            get
            {
                // -1 is the result for an invalid object, so callers should expect a PI_DFM_ERR
                // value that may not be a named member.
                int nRetVal = -1;
                if (invalidate())
                {
                    nRetVal = (int)Module1.ggk(Module1.gjq(m_errPtr));
                }
                System.GC.KeepAlive(this);
                return (PI_DFM_ERR)nRetVal;
            }
        }
        ///<summary>
        ///<para>
        ///	Retrieves how big the difference between the DFM value and the measured error value is, whether it is size, 
        ///	area or distance.
        ///</para>
        ///</summary>
        public virtual unsafe double Magnitude
        {
            get
            {
                double dRetVal = 0;
                if (invalidate())
                {
                    // The stored magnitude is a count of native units that ggy converts to a
                    // double; an invalid object gives 0.
                    int nthUnit = (int)(Module1.ggm(Module1.gjq(m_errPtr)));
                    dRetVal = Module1.ggy(Module1.eky(), (long)nthUnit);
                }
                System.GC.KeepAlive(this);
                return dRetVal;
            }
        }
        ///<summary>
        ///<para>
        ///	Retrieves which check caused this DFM error.
        ///</para>
        ///</summary>
        public virtual unsafe GCB_DFM_CHECK CheckID
        {
            get
            {
                int nRetVal = 0;
                if (invalidate())
                {
                    nRetVal = Module1.ggj(Module1.gjq(m_errPtr));
                }
                System.GC.KeepAlive(this);
                return (GCB_DFM_CHECK)nRetVal;
            }
        }
        ///<summary>
        ///<para>
        ///	Get if this DFM error has been fixed or approved.
        ///</para>
        /// <para>
        ///	Set if this DFM error has been fixed or approved.
        ///</para>
        ///</summary>
        public virtual unsafe bool Fixed
        {
            get
            {
                bool bRetVal = false;
                if (invalidate())
                {
                    bRetVal = (bool)(Module1.ggn(Module1.gjq(m_errPtr)) == 1);
                }
                System.GC.KeepAlive(this);
                return bRetVal;
            }
            set
            {
                bool bVal = true;
                if (invalidate())
                {
                    // Both true and false are passed as 1 or 0, so clearing the flag also reaches
                    // native code.
                    Module1.ggd(Module1.gjq(m_errPtr), (value == bVal) ? (1) : (0));
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Gets or sets the db entity id of the entity associated with this DFM error. 
        ///</para>
        ///</summary>
        public virtual unsafe int FeatureID1
        {
            get
            {
                int nRetVal = 0;
                if (invalidate())
                {
                    // The native id is converted to int here; the setter converts int to uint, so
                    // negative ids wrap on their way to native code.
                    nRetVal = (int)Module1.ggp(Module1.gjq(m_errPtr));
                }
                System.GC.KeepAlive(this);
                return nRetVal;
            }
            set
            {
                if (invalidate())
                {
                    // A negative value becomes a large unsigned id.
                    Module1.ggf(Module1.gjq(m_errPtr), (uint)value);
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Gets or sets the db entity id of the other entity associated with this DFM error if it has another entity associated with it. 
        ///</para>
        ///</summary>
        public virtual unsafe int FeatureID2
        {
            get
            {
                int nRetVal = 0;
                if (invalidate())
                {
                    nRetVal = (int)Module1.ggq(Module1.gjq(m_errPtr));
                }
                System.GC.KeepAlive(this);
                return nRetVal;
            }
            set
            {
                if (invalidate())
                {
                    Module1.ggg(Module1.gjq(m_errPtr), (uint)value);
                }
                System.GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Returns true when the pointer is usable and shows a message when it is null.
        /// </summary>
        private unsafe bool invalidate()
        {
            bool retval = true;

            if (m_errPtr == (PlugInDFMError*)0)
            {
                Gf.DisplayPIErrMsg("Invalid EDFMErr object.");
                retval = false;
            }
            System.GC.KeepAlive(this);
            return retval;
        }

        /// <summary>
        /// Native cleanup through jpk happens only on the explicit Dispose path.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jpk();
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
