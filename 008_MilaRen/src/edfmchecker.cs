using System;

namespace MilaRen
{
    ///<summary>
    ///<para>
    ///	This class is a wrapper around a native object. 
    ///	
    ///	An object that provides functions for checking for design-for-manufacturing violations. 
    ///	Users can set the parameters to be used when running the checks, 
    ///	run the checks, and get the DFM violations reported.
    ///</para>
    ///</summary>
    public partial class EDFMChecker : IDisposable
    {
        /// <summary>
        /// Null until the constructor stores the native checker; every member checks it through
        /// invalidate() before passing it to native code.
        /// </summary>
        private unsafe GCBDFMChecker* m_mrcPtr = null;

        ///<summary>
        ///<para>
        /// Default Constructor.
        ///</para>
        ///</summary>
        public unsafe EDFMChecker()
        {
            // Raw native allocation of 32 bytes; the native constructor below initializes the
            // object in place, so this size has to match the native type.
            GCBDFMChecker* pMem = (GCBDFMChecker*)Module1.@new((ulong)32);
            bool bConstructed = false;
            GCBDFMChecker* pChecker;
            try
            {
                // A null allocation leaves pChecker null, so the wrapper stays invalid and each
                // later call shows an error message instead of failing here.
                pChecker = (pMem != null) ? (GCBDFMChecker*)Module1.ekm(pMem, Module1.eky()) : null;
                // Set only after the native constructor returns, so the finally block can tell a
                // thrown constructor from a completed one.
                bConstructed = true;
            }
            finally
            {
                // If the native constructor threw, the raw block was never handed to m_mrcPtr, so
                // it is freed here with the same size it was allocated with.
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, (ulong)32);
                }
            }
            // The pointer is stored only after construction succeeded, so a failed constructor
            // never leaves a pointer to a half-built object in the field.
            m_mrcPtr = pChecker;
            // Keeps this wrapper reachable until the native work above has finished.
            System.GC.KeepAlive(this);
        }

        ///<summary>
        ///<para>
        /// Gets or sets the maximum size of via allowed.
        /// This value set the check parameter for DFM_ANN_VIA_SIZE.
        ///</para>
        ///</summary>
        public virtual unsafe EDistance MaxViaSize
        {
            get
            {
                EDistance eVal = new EDistance();
                // On an invalid object the getter returns a default EDistance rather than
                // throwing, so a zero-like value can mean either a real setting or a broken
                // wrapper.
                if (invalidate())
                {
                    eVal.Value = Module1.ghl(m_mrcPtr);
                }
                // Every member ends with KeepAlive so the wrapper cannot be collected while native
                // code still uses m_mrcPtr.
                System.GC.KeepAlive(this);
                return eVal;
            }
            set
            {
                // On an invalid object the value is dropped silently, apart from the message
                // invalidate() shows.
                if (invalidate())
                {
                    Module1.ghm(m_mrcPtr, value.Value);
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Gets or sets which DFM run this is. 
        ///</para>
        ///</summary>
        public virtual unsafe int DFMRun
        {
            get
            {
                int nRun = 0;
                // Returns 0 when the object is invalid, which callers cannot tell apart from a
                // stored run number of 0.
                if (invalidate())
                {
                    nRun = Module1.ghc(m_mrcPtr);
                }
                System.GC.KeepAlive(this);
                return nRun;
            }
            set
            {
                if (invalidate())
                {
                    Module1.ghd(m_mrcPtr, value);
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Gets or sets the minimum plane size (area) allowed.
        ///	This value set the check parameter for DFM_PLANE_SIZE.
        ///</para>
        ///</summary>
        public virtual unsafe EDistance MinPlaneSizeInSquareInch
        {
            get
            {
                EDistance eVal = new EDistance();
                if (invalidate())
                {
                    // Only the raw Value goes through the native call; the getter rebuilds a fresh
                    // EDistance from it.
                    eVal.Value = Module1.ghn(m_mrcPtr);
                }
                System.GC.KeepAlive(this);
                return eVal;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gho(m_mrcPtr, value.Value);
                }
                System.GC.KeepAlive(this);
            }
        }
        ///<summary>
        ///<para>
        ///	Sets the default parameters for all the checks. 
        ///</para>
        ///</summary>
        ///<param name="eParam1">Sets the default value for the max via size check.</param>
        ///<param name="eParam2">Sets the default value for the minimum clearance check.</param>
        ///<param name="eParam3">Sets the default value for the minimum plane-island area check. This value is in square inches.</param>
        public unsafe void SetDefaultParams(EDistance eParam1, EDistance eParam2, EDistance eParam3)
        {
            if (invalidate())
            {
                // The three defaults go in a single native call in this fixed order: via size,
                // clearance, then plane-island area.
                Module1.ghs(m_mrcPtr, eParam1.Value, eParam2.Value, eParam3.Value);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Runs range of checks for a category. 
        ///	
        ///	An error message is displayed if the object is invalid or the run fails.
        ///</para>
        ///</summary>
        ///<param name="bSelected">
        ///	if set to TRUE only performs the DFMChecks on the selected entities.
        ///</param>
        ///<param name="nCategory">
        ///	category of checks to execute
        ///</param>
        ///<param name="bUseNet">
        /// if set to TRUE only perform DFMChecks on the selected items that are also in a net.
        /// if set to FALSE perform DFMChecks on all the selected entities.
        ///</param>
        public unsafe void Execute(bool bSelected, GCB_DFM_CATEGORY nCategory, bool bUseNet)
        {
            // Short-circuit order matters: ghi runs only when the pointer is valid. Both an
            // invalid object and a native result of 0 lead to the same message, so callers get no
            // return value to tell them apart.
            if (!invalidate() || Module1.ghi(m_mrcPtr, (bSelected) ? (1) : (0), (int)nCategory, (bUseNet) ? (1) : (0)) == 0)
            {
                Gf.DisplayPIErrMsg("Error running function Execute()");
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///Retrieves the internal check constant used for the check, given a checker category and check number.
        ///</para>
        ///</summary>
        ///<param name="nCategory">
        ///Category of checker to use
        ///</param>
        ///<param name="nthCheck">
        ///index of checks under category (for instance, the first DFM_ANNULAR check has an nthCheck of 0)
        ///</param>
        public unsafe GCB_DFM_CHECK GetCheckID(GCB_DFM_CATEGORY nCategory, int nthCheck)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                // An invalid object gives 0 cast to GCB_DFM_CHECK, whether or not that value names
                // a real check.
                nRetVal = (int)Module1.gid(m_mrcPtr, (int)nCategory, nthCheck);
            }
            System.GC.KeepAlive(this);
            return (GCB_DFM_CHECK)nRetVal;
        }
        ///<summary>
        ///<para>
        ///Enables all checks in a particular category.
        ///</para>
        ///</summary>
        public unsafe void EnableAllChecks(GCB_DFM_CATEGORY nCategory)
        {
            if (invalidate())
            {
                Module1.gic(m_mrcPtr, (int)nCategory);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Disables all checks in a certain category.
        ///</para>
        ///</summary>
        public unsafe void DisableAllChecks(GCB_DFM_CATEGORY nCategory)
        {
            if (invalidate())
            {
                Module1.gib(m_mrcPtr, (int)nCategory);
            }
            System.GC.KeepAlive(this);
        }
        ///<summary>
        ///<para>
        ///	Enables a specific check.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///enabled check
        ///</param>
        public unsafe bool EnableCheck(GCB_DFM_CHECK nCheckID)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // Only a native result of exactly 1 counts as success; any other value, or an
                // invalid object, returns false.
                bRetVal = (bool)(Module1.gia(m_mrcPtr, (uint)nCheckID) == 1);
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Disables a specific check.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///disabled check
        ///</param>
        public unsafe bool DisableCheck(GCB_DFM_CHECK nCheckID)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                bRetVal = (bool)(Module1.ghz(m_mrcPtr, (uint)nCheckID) == 1);
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Checks if a specific check is enabled.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        public unsafe bool IsCheckEnabled(GCB_DFM_CHECK nCheckID)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // Same 1-only rule as EnableCheck, so an invalid object reports every check as
                // disabled.
                bRetVal = Module1.ghy(m_mrcPtr, (uint)nCheckID) == 1;
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Returns total number of available checks in a given category.
        ///</para>
        ///</summary>
        public unsafe int CheckCount(GCB_DFM_CATEGORY nCategory)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                // An invalid object reports 0 checks, so loops over nthCheck in GetCheckID simply
                // do not run.
                nRetVal = Module1.ghx(m_mrcPtr, (int)nCategory);
            }
            System.GC.KeepAlive(this);
            return nRetVal;
        }
        ///<summary>
        ///<para>
        ///	Lists number of parameters that can be set for a particular check. 
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///The check to determine how many parameters can be set
        ///</param>
        public unsafe int GetParamCount(GCB_DFM_CHECK nCheckID)
        {
            int nRetVal = 0;
            if (invalidate())
            {
                nRetVal = Module1.ghw(m_mrcPtr, (uint)nCheckID);
            }
            System.GC.KeepAlive(this);
            return nRetVal;
        }
        ///<summary>
        ///<para>
        ///	Retrieves 1st parameter for check.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        public unsafe EDistance Get1stParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
            EDistance eVal = new EDistance();
            if (invalidate())
            {
                // bOuter is passed as 1 or 0, so outer and inner layers keep separate values for
                // each check.
                eVal.Value = Module1.ghr(m_mrcPtr, (uint)nCheckID, (bOuter) ? (1) : (0));
            }
            System.GC.KeepAlive(this);
            return eVal;
        }
        ///<summary>
        ///<para>
        ///	Sets 1st parameter for check.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="eVal">value </param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        public unsafe bool Set1stParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // True only when the native call returns 1; callers should test this result, since
                // checks without this parameter are not guarded here.
                bRetVal = Module1.ghv(m_mrcPtr, (uint)nCheckID, eVal.Value, (bOuter) ? (1) : (0)) == 1;
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Retrieves 2nd parameter for check. 
        ///	
        ///	Not all checks have a 2nd parameter.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        ///<seealso cref="Set2ndParam"/>
        public unsafe EDistance Get2ndParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
            EDistance eVal = new EDistance();
            if (invalidate())
            {
                eVal.Value = Module1.ghq(m_mrcPtr, (uint)nCheckID, (bOuter) ? (1) : (0));
            }
            System.GC.KeepAlive(this);
            return eVal;
        }
        ///<summary>
        ///<para>
        ///	Sets 2nd parameter for check. 
        ///	
        ///	Not all checks have a 2nd parameter.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="eVal">value</param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        ///<seealso cref="Get2ndParam"/>
        public unsafe bool Set2ndParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // A check with no 2nd parameter is not rejected here; the native return value is
                // the only signal, and only 1 maps to true.
                bRetVal = Module1.ghu(m_mrcPtr, (uint)nCheckID, eVal.Value, (bOuter) ? (1) : (0)) == 1;
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        ///<summary>
        ///<para>
        ///	Retrieves 3rd parameter for check. 
        ///	
        ///	Not all checks have a 3rd parameter.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        ///<seealso cref="Set3rdParam"/>
        public unsafe EDistance Get3rdParam(GCB_DFM_CHECK nCheckID, bool bOuter)
        {
            EDistance eVal = new EDistance();
            if (invalidate())
            {
                eVal.Value = Module1.ghp(m_mrcPtr, (uint)nCheckID, (bOuter) ? (1) : (0));
            }
            System.GC.KeepAlive(this);
            return eVal;
        }
        ///<summary>
        ///<para>
        ///	Sets 3rd parameter for check. 
        ///	
        ///	Not all checks have a 3rd parameter.
        ///</para>
        ///</summary>
        ///<param name="nCheckID">
        ///check ID
        ///</param>
        ///<param name="eVal">value</param>
        ///<param name="bOuter">
        /// set to TRUE to target the outer layers
        /// set to FALSE to target the inner layers
        ///</param>
        ///<seealso cref="Get3rdParam"/>
        public unsafe bool Set3rdParam(GCB_DFM_CHECK nCheckID, EDistance eVal, bool bOuter)
        {
            bool bRetVal = false;
            if (invalidate())
            {
                // A check with no 3rd parameter is not rejected here; the native return value is
                // the only signal, and only 1 maps to true.
                bRetVal = Module1.ght(m_mrcPtr, (uint)nCheckID, eVal.Value, (bOuter) ? (1) : (0)) == 1;
            }
            System.GC.KeepAlive(this);
            return bRetVal;
        }
        /// <summary>
        /// Despite its name, this returns true when the wrapper is usable. It also shows a message
        /// when it is not, so every guarded call on a null pointer shows a visible error.
        /// </summary>
        private unsafe bool invalidate()
        {
            bool retval = true;

            if (m_mrcPtr == (GCBDFMChecker*)0)
            {
                Gf.DisplayPIErrMsg("Invalid EDFMChecker object.");
                retval = false;
            }
            System.GC.KeepAlive(this);
            return retval;
        }

        /// <summary>
        /// Native cleanup runs only on an explicit Dispose(true); the disposing == false path does
        /// nothing here.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jpj();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            // Cleanup has already run, so any finalizer is skipped.
            GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
