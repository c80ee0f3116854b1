/*
 * Wraps one native DFM error record held through m_errPtr. The record is created in one of three
 * ways: empty, in a 312-byte block built by PlugInDFMError_new; as a copy of another wrapper
 * through PlugInDFMError_assigopt; or around a pointer handed in by other code. Every property
 * first calls invalidate, which shows a message and returns false when the pointer is null.
 * Otherwise the property asks pluginDFMErrorGetResult for the result record inside the error and
 * reads or writes one field of it. Severity maps a numeric code to a colour, and Magnitude
 * converts most values with U_to_inch. Dispose releases the record through DisposePlugInDfmError
 * and clears the pointer.
 */
using System;

namespace WeldeNor
{

public unsafe partial class EDFMErr : IDisposable
{

        unsafe private PlugInDFMError* m_errPtr;
	/// <summary>
	/// Takes the pointer as given, without copying. Dispose later passes this same pointer to
	/// DisposePlugInDfmError, so the wrapper acts as its owner.
	/// </summary>
	unsafe internal EDFMErr( PlugInDFMError* piErr)
	{
            m_errPtr = piErr;
	}//EDFMErr( PlugInDFMError* piErr)


        unsafe public EDFMErr()
        {
                // If the 312-byte allocation returns null, the wrapper stays invalid. If
                // PlugInDFMError_new throws, the block is freed before the exception is rethrown.
                PlugInDFMError* pError = (PlugInDFMError*)Module1.@new(312ul);

                try
                {
                        if (pError != null)
                                m_errPtr = Module1.PlugInDFMError_new(pError);
                        else
                                m_errPtr = null;
                }
                catch ( Exception e)
                {
                        Module1.delete(pError, 312ul);
                        throw;
                }
                

        }//EDFMErr

        unsafe public EDFMErr(EDFMErr eErr)
        {
                PlugInDFMError* pError = (PlugInDFMError*)Module1.@new(312ul);
                // Fills a new native record from eErr's record; a null allocation leaves this copy
                // invalid.
                m_errPtr = (pError != null) ? Module1.PlugInDFMError_assigopt(pError, eErr.m_errPtr) : null;
        }

        public virtual EDFMErr Clone
        {
                get
                {
                        // An invalid source yields a fresh empty error rather than null, after
                        // invalidate has shown its message.
                        if (invalidate())
                                return new EDFMErr(this);
                        else
                                return new EDFMErr();
                }
        }


	public virtual GCB_DFM_SEVERITY Severity
        {
                get
                {
                    GCB_DFM_SEVERITY nVal = GCB_DFM_SEVERITY.NONE;

                    if (invalidate())
			{
                        // The native severity is narrowed to short before mapping. 1, 2 and 3
                        // become RED, YELLOW and GREEN; any other value, such as 0 or 4, leaves
                        // NONE.
                        short nSv=(short)Module1.get_Severity( Module1.pluginDFMErrorGetResult(m_errPtr) );

                        switch( nSv)
                        {
                                case 1:
                                        nVal = GCB_DFM_SEVERITY.RED;
                                        break;

                                case 2:
                                        nVal = GCB_DFM_SEVERITY.YELLOW;
                                        break;

                                case 3:
                                        nVal = GCB_DFM_SEVERITY.GREEN;
                                        break;

                                default:
                                        break;
                        }//switch
                    }//if

                    return nVal;
                }
        }

	public virtual PI_DFM_ERR Type
        {
		get
                {
			// For an invalid error, -1 is cast to PI_DFM_ERR.
			int nVal = -1;

			if ( invalidate() )
				nVal = (int)Module1.get_Type( Module1.pluginDFMErrorGetResult(m_errPtr) );

			return (PI_DFM_ERR)nVal;
		}
	}

	/** Magnitude */
	public virtual double Magnitude
        {
		get
                {
			double dVal = 0.0;

			if ( invalidate() )
                        {
				unsafe
				{
       				 	// er is the same result record as the one read on the next line; it is
       				 	// used for the three type tests.
       				 	CGCDFMResult* er=Module1.pluginDFMErrorGetResult(m_errPtr);
					dVal = Module1.get_getErrorMagnitude( Module1.pluginDFMErrorGetResult(m_errPtr) );

					// For the three listed result types the raw magnitude is returned unchanged.
					// For every other type it is truncated to an int and converted with U_to_inch.
					// E.g. a raw 1234.7 is passed as 1234, so the fraction is dropped before
					// conversion.
					if ( Module1.get_Type(er) != (CGCDFMResult.DFMResultType)10156 && Module1.get_Type(er) != (CGCDFMResult.DFMResultType)10162 && Module1.get_Type(er) != (CGCDFMResult.DFMResultType)10161 )
                                        {
						dVal = Module1.U_to_inch( Module1.CodvGetgeager(), (long)(int)dVal );
					}
				}//unsafe
			}//if

			return dVal;
		}//Magnitude
	}


	public virtual GCB_DFM_CHECK CheckID
        {
                get
                {
                        int nVal = 0;

                        if (invalidate())
                                nVal = Module1.get_CheckID(Module1.pluginDFMErrorGetResult(m_errPtr));

                        return (GCB_DFM_CHECK)nVal;
                }
        }

        /// <summary>The id of the layer the error lies on (0 for an invalid error).</summary>
        public virtual int LayerID
        {
                get
                {
                        int nVal = 0;

                        if (invalidate())
                                nVal = Module1.get_LayerID(Module1.pluginDFMErrorGetResult(m_errPtr));

                        return nVal;
                }
        }

        /// <summary>Where the error lies, in job units.</summary>
        public virtual EPoint PointXY
        {
                get
                {
                        EPoint p = new EPoint();

                        if (invalidate())
                        {
                                // Both coordinates come from one fetched result record; an invalid
                                // error returns a default EPoint.
                                CGCDFMResult* er = Module1.pluginDFMErrorGetResult(m_errPtr);
                                p.X = new EDistance(Module1.get_ErrX(er));
                                p.Y = new EDistance(Module1.get_ErrY(er));
                        }

                        return p;
                }
        }

/** Fixed */
        public virtual bool Fixed
        {
                get
                {
                        bool bFixed = false;

                        if (invalidate())
                                bFixed = Module1.get_Fixed(Module1.pluginDFMErrorGetResult(m_errPtr)) == 1;

                        return bFixed;
                }
                set
                {
                        bool bTrue = true;
                        if (invalidate())
                        {
                                bool bFix=(value==bTrue);
                                // The flag is written into the result record as 1 or 0.
                                Module1.put_Fixed( Module1.pluginDFMErrorGetResult(m_errPtr), (bFix)?1:0 );
			}//if
                }
        }

/** FeatureID1 */
	public virtual int FeatureID1
        {
		get
                {
			int nVal = 0;

			if ( invalidate() )
				nVal = (int)Module1.get_FeatureID1( Module1.pluginDFMErrorGetResult(m_errPtr) );

			return nVal;
		}
		set
                {
			if ( invalidate() )
				Module1.put_FeatureID1( Module1.pluginDFMErrorGetResult(m_errPtr), (uint)value );
		}
	}//FeatureID1


/** FeatureID2 */
	public virtual int FeatureID2
        {
		get
                {
			int nVal = 0;

			if ( invalidate() )
				nVal = (int)Module1.get_FeatureID2( Module1.pluginDFMErrorGetResult(m_errPtr) );

			return nVal;
		}
		set
                {
			if ( invalidate() )
				Module1.put_FeatureID2( Module1.pluginDFMErrorGetResult(m_errPtr), (uint)value );
		}
	}//FeatureID2


/** Selected */
	public virtual bool Selected
        {
		get
                {
                        bool bFixed = false;

			if ( invalidate() )
                        {
                                // Any nonzero native value counts as selected.
                                bFixed = Module1.get_Selected(Module1.pluginDFMErrorGetResult(m_errPtr)) != 0;
			}//if
			return bFixed;
		}
		set
                {
                        bool bTrue = true;
			if ( invalidate() )
                        {
				bool bS = (value==bTrue);
				Module1.put_Selected(Module1.pluginDFMErrorGetResult(m_errPtr), (bS)?1:0 );
			}//if
		}
	}

        private bool invalidate()
        {
                bool bValid = true;
		unsafe
		{
                // A null pointer is the only condition tested; on null, every member falls back to
                // its default.
                if ( m_errPtr == null )
                {
                        Gf.DisplayPIErrMsg("Invalid EDFMErr object.");
                        bValid = false;
                }//if
		}//unsafe

        	return bValid;
	}//invalidate

	unsafe private void setPIDFMError(PlugInDFMError *ptPIErr)
        {
		// Replaces the pointer without releasing the record held before, so this wrapper no longer
		// disposes that earlier record.
		m_errPtr=ptPIErr;
	}


        protected virtual void Dispose(bool bDisposing)
        {
                if (bDisposing == true)
                {
                        Clean_DFMErr();
                }
        }

        unsafe private void Clean_DFMErr()
        {
                // Releases the record with flag 1 and clears the field, so later calls take the
                // invalid path.
                Module1.DisposePlugInDfmError(m_errPtr, 1);
                m_errPtr = null;
        }


        public void Dispose()
        {
                Dispose(bDisposing: true);
                GC.SuppressFinalize(this);
                // Keeps the wrapper reachable until disposal has finished.
                GC.KeepAlive(this);
        }




}//EDFMErr

} // namespace weldenor 
