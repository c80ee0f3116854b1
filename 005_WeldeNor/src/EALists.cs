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

        public static EAList ThisList(int nth)
        {
            return new EAList(nth);
        }

        #endregion
    }
}
