/*
 * Hands out EAList wrappers by number; the indexer, get_ThisList and AList each return a new
 * EAList(nth), unchecked until EAList validates it.
 */
namespace WeldeNor
{
    public unsafe class EALists
    {
        #region Constructor

        #endregion

        #region Operators

        public EAList this[int nth]
        {
            get
            {
                return new EAList(nth);
            }
        }

        public static EAList get_ThisList(int nth)
        {
            return new EAList(nth);
        }

        public EAList AList(int nth)
        {
            return new EAList(nth);
        }

        #endregion
    }
}
