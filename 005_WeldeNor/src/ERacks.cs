/*
 * Hands out ERack wrappers by number; the indexer, ThisRack and Rack each return a new ERack(nth),
 * unchecked until ERack validates it.
 */
namespace WeldeNor
{
    public unsafe class ERacks
    {
        #region Constructor

        #endregion

        #region Operators

        public ERack this[int nth]
        {
            get
            {
                return new ERack(nth);
            }
        }

        public static ERack ThisRack(int nth)
        {
            return new ERack(nth);
        }

        public ERack Rack(int nth)
        {
            return new ERack(nth);
        }

        #endregion
    }
}
