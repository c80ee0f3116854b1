/*
 * Hands out packages by number over the object returned by Module1.Getgeager. The indexer and the
 * static Package both return a new EPackage(nth) without a range check, while Count asks the host
 * each time. No state is kept, so Dispose releases nothing.
 */
using System;

namespace WeldeNor
{
    public unsafe class EPackageList : IDisposable
    {
        #region Constructors
        public EPackageList()
        {
        }
        #endregion

        #region Public Methods
        public virtual EPackage this[int nth]
        {
            get
            {
                return new EPackage(nth);
            }
        }

        /// <summary>Number of packages in the job (numbered from 1).</summary>
        public virtual int Count
        {
            get { return Module1.DocPackageCount(Module1.Getgeager()); }
        }

        public static EPackage Package(int nth)
        {
            return new EPackage(nth);
        }

        #endregion

        #region Implementation of IDisposable

        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
