/*
 * Pairs a Type with an object in two public fields, both null unless the two-argument constructor
 * sets them.
 */
using System;

namespace WeldeNor
{
    class DynaClassInfo
    {
        public Type type = null;
        public Object ClassObject = null;

        public DynaClassInfo(Type t, Object c) 
        {
            type = t;
            ClassObject = c;
        }

        public DynaClassInfo()
        {
        }
    }
}
