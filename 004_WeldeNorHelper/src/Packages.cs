using WeldeNor;

namespace WeldeNorHelper
{
    public class Packages
    {
        private EPackageList gcPackages;

        /// <summary>
        /// Separate from gcPackages and never assigned in the shown code.
        /// </summary>
        private EPackageList pkgLst { get; set; }

        public Packages()
        {
            gcPackages = new EPackageList();
        }

        private void GetPackages()
        {
        }
    }
}
