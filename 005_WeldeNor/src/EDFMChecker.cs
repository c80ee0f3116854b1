/*
 * Wraps one native DFM checker held through m_mrcPtr. The constructor allocates a 32-byte block
 * with Module1.@new and hands it, together with Module1.CodvGetgeager(), to
 * Module1.new_DFMChecker. Every property and method then forwards to a Module1 function that takes
 * that pointer. Each member first calls invalidate; when the pointer is null, the member shows an
 * error message and returns a default (0, false or an empty EDistance) without calling native
 * code. Booleans cross into native code as 1 or 0, and most native yes/no answers count as true
 * only when they equal 1. Dispose releases the native checker and clears the pointer, so any later
 * call takes the invalid path.
 */
using System;

namespace WeldeNor
{

public unsafe partial class EDFMChecker : IDisposable
{
        /// <summary>
        /// Null when the allocation failed or after Dispose; invalidate tests exactly this field
        /// and nothing else.
        /// </summary>
        unsafe private GCBDFMChecker* m_mrcPtr;

        

        //Constructor
        unsafe public EDFMChecker ()
        {
            // Raw 32-byte block. If it comes back null, the constructor does not throw; the
            // wrapper keeps a null pointer and every member takes the invalid path.
            GCBDFMChecker* pChecker=(GCBDFMChecker*)Module1.@new( 32ul );

            try
            {
                if ( pChecker != null )
                    m_mrcPtr = Module1.new_DFMChecker(pChecker, Module1.CodvGetgeager() );
                else
                    m_mrcPtr = null;
            }
            catch ( Exception e )
            {
                // Frees the raw block when new_DFMChecker throws, so the block does not outlive a
                // failed construction, then rethrows the same exception.
                Module1.delete( pChecker, 32ul );
                throw;
            }
	    

        }//Constructor

	//MaxViaSize
	public virtual EDistance MaxViaSize
	{
		get
                {
			// An invalid checker returns this default-constructed EDistance without reading any
			// native state.
			EDistance d = new EDistance();

			if ( invalidate() )
				d.Value = Module1.get_MaxViaSize( m_mrcPtr );

			return d;
		}
		set
                {
			if ( invalidate() )   
                        {
				// Only the raw double crosses into native code; on an invalid checker the setter
				// does nothing.
				double dV = value.Value;
				Module1.put_MaxViaSize( m_mrcPtr, dV );
			}//if
		}
	} //MaxViaSize


	//DFMRun
	public virtual int DFMRun
        {
		get
                {
			// An invalid checker returns 0, which looks like a native 0 to the caller apart from
			// the message invalidate shows.
			int nVal = 0;

			if ( invalidate() )
				nVal = Module1.get_DFMRun( m_mrcPtr );
			
			return nVal;
		}
		set
                {
			if ( invalidate() )
				Module1.put_DFMRun( m_mrcPtr, value );
		}
	}

	//MinPlaneSizeInSquareInch
	public virtual EDistance MinPlaneSizeInSquareInch
        {
		get
                {
			EDistance d = new EDistance();

			if ( invalidate() )
				d.Value = Module1.get_MinPlaneSizeInSquareInch( m_mrcPtr );

			return d;
		}
		set
                {
			if ( invalidate() )   
                        {
				double dV = value.Value;
				Module1.put_MinPlaneSizeInSquareInch( m_mrcPtr, dV );
			}
		}
	}


        public void SetDefaultParams( EDistance eParam1, EDistance eParam2, EDistance eParam3 )
        {
		if ( invalidate() )
                {
			double dV1 = eParam1.Value;
			double dV2 = eParam2.Value;
			// A null third parameter falls back to the second one's value, e.g. (a, 5.0, null)
			// sends 5.0 as both the second and third values.
			double dV3 = (eParam3 != null) ? eParam3.Value : eParam2.Value;

			Module1.SetDefaultParams_DFMChecker( m_mrcPtr, dV1, dV2, dV3 );
		}
	}



        public void Execute(bool bSelected, GCB_DFM_CATEGORY nCategory, bool bUseNet) 
        {
                bool bTrue = true;
                bool bDone = false;
                if (invalidate())
                {
			// Turns the flags into the 1/0 integers the native call expects; the category enum is
			// passed as its int value.
			int bSel=(bSelected==bTrue)?1:0;
			int bNet=(bUseNet==bTrue)?1:0;

			bDone = Module1.Execute_DFMChecker( m_mrcPtr, bSel, (int)nCategory, bNet ) != 0;
		}

		// bDone stays false both when the pointer is null and when the native call returns 0. An
		// invalid checker therefore shows two messages: invalidate's and this one.
		if ( !bDone )
                        Gf.DisplayPIErrMsg("Error running function Execute()");
	}


        public unsafe GCB_DFM_CHECK GetCheckID(GCB_DFM_CATEGORY nCategory, int nthCheck)
        {
                int nCheckID = 0;

                if (invalidate())
                        nCheckID = (int)Module1.GetCheckID_DFMChecker(m_mrcPtr, (int)nCategory, nthCheck);

                // The native result goes through int into GCB_DFM_CHECK; an invalid checker yields
                // check 0.
                return (GCB_DFM_CHECK)nCheckID;
        }


        public void EnableAllChecks(GCB_DFM_CATEGORY nCategory)
        {
                if ( invalidate() )
                        Module1.EnableAllChecks_DFMChecker( m_mrcPtr, (int)nCategory );
	}

	public void DisableAllChecks(GCB_DFM_CATEGORY nCategory)
        {
                if ( invalidate() )
                        Module1.DisableAllChecks_DFMChecker( m_mrcPtr, (int)nCategory );
	}

        public bool EnableCheck(GCB_DFM_CHECK nCheckID)
        {
                bool bEnabled = false;

                if (invalidate())
                        bEnabled = Module1.EnableCheck_DFMChecker(m_mrcPtr, (uint)nCheckID) == 1;

                return bEnabled;
        }


        public bool DisableCheck(GCB_DFM_CHECK nCheckID)
        {
                bool bEnabled = false;

                if (invalidate())
                        bEnabled = Module1.DisableCheck_DFMChecker(m_mrcPtr, (uint)nCheckID) == 1;

                return bEnabled;
        }


        public bool IsCheckEnabled(GCB_DFM_CHECK nCheckID)
        {
                bool bEnabled = false;

                if (invalidate())
                        bEnabled = Module1.IsCheckEnabled_DFMChecker(m_mrcPtr, (uint)nCheckID) == 1;

                return bEnabled;
        }


        public int CheckCount(GCB_DFM_CATEGORY nCategory)
        {
                int nNum = 0;

                // Together with GetCheckID(category, n), this count lets a caller visit each check
                // in a category.
                if (invalidate())
                        nNum = Module1.CheckCount_DFMChecker(m_mrcPtr, (int)nCategory);

                return nNum;
	}

        public int GetParamCount(GCB_DFM_CHECK nCheckID)
        {
                int nNum = 0;

                if (invalidate())
                        nNum = Module1.GetParamCount_DFMChecker(m_mrcPtr, (uint)nCheckID);

                return nNum;
        }

        public EDistance Get1stParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
                bool bTrue = true;
                EDistance d = new EDistance();

                if (invalidate())
                {
                        // bOuter is sent as 1 or 0 along with the check id; an invalid checker
                        // returns the default EDistance.
                        int bOut=(bOuter == bTrue) ? 1 : 0;
                        d.Value = Module1.get_1stParam_DFMChecker(m_mrcPtr, (uint)nCheckID, bOut);
                }

                return d;
        }


        public bool Set1stParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
                bool bTrue = true;
		bool bSet= false;

		if ( invalidate() )
                {
			double dV=eVal.Value;
			int bOut=(bOuter==bTrue)?1:0;
			// Returns true only when the native setter returns 1. An invalid checker leaves the
			// native value untouched and returns false.
			bSet=Module1.set_1stParam_DFMChecker( m_mrcPtr, (uint)nCheckID, dV, bOut ) == 1;
		}

                return bSet;
	}

	public EDistance Get2ndParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
                bool bTrue = true;
                EDistance d = new EDistance();

                if (invalidate())
                {
                        int bOut=(bOuter == bTrue) ? 1 : 0;
                        // Same path as Get1stParam, using the second-parameter accessor.
                        d.Value = Module1.get_2ndParam_DFMChecker(m_mrcPtr, (uint)nCheckID, bOut);
                }

                return d;
        }


        public bool Set2ndParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
                bool bTrue = true;
		bool bSet= false;

		if ( invalidate() )
                {
			double dV=eVal.Value;
			int bOut=(bOuter==bTrue)?1:0;
			// Same 1-means-true rule as Set1stParam, for the second parameter.
			bSet=Module1.set_2ndParam_DFMChecker( m_mrcPtr, (uint)nCheckID, dV, bOut ) == 1;
		}

                return bSet;
	}	



	public EDistance Get3rdParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
                bool bTrue = true;
                EDistance d = new EDistance();

                if (invalidate())
                {
                        int bOut=(bOuter == bTrue) ? 1 : 0;
                        d.Value = Module1.get_3rdParam_DFMChecker(m_mrcPtr, (uint)nCheckID, bOut);
                }

                return d;
        }


        public bool Set3rdParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
                bool bTrue = true;

		bool bSet= false;

		if ( invalidate() )
                {
   			double dV=eVal.Value;
			int bOut=(bOuter==bTrue)?1:0;
			// Same 1-means-true rule as Set1stParam, for the third parameter.
			bSet=Module1.set_3rdParam_DFMChecker( m_mrcPtr, (uint)nCheckID, dV, bOut ) == 1;
		}

                return bSet;
	}

        // private methods

        private bool invalidate()
        {
                bool bValid = true;

                // Returns true when the pointer is set and changes no state; on null it shows a
                // message and returns false.
                if ( m_mrcPtr == null)
                {
                        Gf.DisplayPIErrMsg("Invalid EDFMChecker object.");
                        bValid = false;
                }//if

                return bValid;
        }//invalidate


        protected virtual void Dispose(bool bDisposing)
        {
                if (bDisposing == true)
                {
                        Cleanup_DFMChecker();
                }
        }

        unsafe private void Cleanup_DFMChecker()
        {
                // Releases the native checker with flag 1 and then clears the field, so later
                // members take the invalid path instead of using the old pointer.
                Module1.DisposeBdfmChecker(m_mrcPtr, 1);
                m_mrcPtr = null;
        }

        public void Dispose()
        {
                Dispose(bDisposing: true);
                GC.SuppressFinalize(this);
                // Keeps this wrapper reachable until disposal has finished.
                GC.KeepAlive(this);
        }

}//EDFMChecker
} //namespace WeldeNor
