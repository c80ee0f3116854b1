/*
 * Holds one EPackageList created with the object, and copies its entries into a new List on each
 * GetPackages call.
 */
using System.Collections.Generic;
using WeldeNor;

namespace WeldeNorHelper
{
    public class Packages
    {
        private EPackageList gcPackages;

        private EPackageList pkgLst { get; set; }

        public Packages()
        {
            gcPackages = new EPackageList();
        }

        /// <summary>The job's packages.</summary>
        public List<EPackage> GetPackages()
        {
            var packages = new List<EPackage>();
            // Reads indexes 1 through Count inclusive; an empty collection gives an empty list.
            for (int i = 1; i <= gcPackages.Count; i++)
                packages.Add(gcPackages[i]);
            return packages;
        }
    }
}
