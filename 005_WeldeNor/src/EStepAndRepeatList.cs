/*
 * Wraps a native step-and-repeat iterator for one layer: the constructor allocates a 48-byte block
 * and hands it to Module1.eyh with Module1.eyk() and the layer id. Each member first checks
 * validity, which needs both a non-null pointer and a nonzero gpn result, then forwards to one
 * Module1 routine. Native boolean results count as true only when they are exactly 1. Dispose
 * frees the block and nulls the pointer.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
    public partial class EStepAndRepeatList : IDisposable
    {
        /// <summary>
        /// Null after the parameterless constructor, when allocation returned null, or after
        /// Dispose.
        /// </summary>
        unsafe private StepRepeatIterator* m_pSR;

        internal unsafe EStepAndRepeatList(int nLyrId)
        {
            StepRepeatIterator* ptr = default;
            try
            {
                ptr = (StepRepeatIterator*)Module1.@new(48ul);
                if (ptr != null)
                    m_pSR = Module1.eyh(ptr, Module1.eyk(), nLyrId);
                else
                    m_pSR = default;
            }
            catch (Exception ex)
            {
                // On a throw, the 48-byte block is freed and the exception is rethrown.
                Module1.delete(ptr, 48ul);
                throw;
            }
            GC.KeepAlive(this);
        }

        public unsafe EStepAndRepeatList()
        {
            m_pSR = null;
        }

        /// <summary>
        /// Reading IsValid on a bad object also shows the invalid-object message, because it calls
        /// invalidate directly.
        /// </summary>
        public virtual bool IsValid
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get { return invalidate(); }
        }

        /// <summary>
        /// Returns the native emptiness query's result; false when the object is invalid.
        /// </summary>
        public virtual unsafe bool IsEmpty
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                var valid = invalidate();
                bool isEmpty = false;
                if (valid)
                {
                    // Only a native 1 means empty; any other value reads as not empty.
                    isEmpty = Module1.gpj(m_pSR) == 1;
                }

                GC.KeepAlive(this);
                return isEmpty;
            }
        }

        public virtual unsafe double RelativeOffsetX
        {
            get
            {
                double relativeOffsetX = 0;
                if (invalidate())
                {
                    relativeOffsetX = Module1.gpg(m_pSR);
                }

                GC.KeepAlive(this);
                return relativeOffsetX;
            }
        }

        public virtual unsafe double RelativeOffsetY
        {
            get
            {
                double relativeOffsetY = 0;
                if (invalidate())
                {
                    relativeOffsetY = Module1.gpf(m_pSR);
                }

                GC.KeepAlive(this);
                return relativeOffsetY;
            }
        }

        public virtual unsafe GCB_STEP_AND_REPEAT_CONDITION Condition
        {
            get
            {
                int condition = 0;
                if (invalidate())
                {
                    // The native int is cast straight to the enum, and the setter narrows the
                    // value to short.
                    condition = Module1.gpi(m_pSR);
                }

                GC.KeepAlive(this);
                return (GCB_STEP_AND_REPEAT_CONDITION)condition;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gph(m_pSR, (short)value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double XOffset
        {
            get
            {
                double xOffset = 0;
                if (invalidate())
                {
                    xOffset = Module1.gpe(m_pSR);
                }
                GC.KeepAlive(this);
                return xOffset;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gpd(m_pSR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double YOffset
        {
            get
            {
                double yOffset = 0;
                if (invalidate())
                {
                    yOffset = Module1.gpc(m_pSR);
                }
                GC.KeepAlive(this);
                return yOffset;
            }
            set
            {
                if (invalidate())
                {
                    Module1.StepRepeatSetYOffset(m_pSR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe bool IsMarked
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool isMarked = false;
                if (invalidate())
                {
                    // Exactly 1 counts as marked, and the setter writes 1 or 0.
                    isMarked = Module1.gpb(m_pSR) == 1;
                }
                GC.KeepAlive(this);
                return isMarked;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.gpa(m_pSR, value ? (byte)1 : (byte)0);
                }

                GC.KeepAlive(this);
            }
        }

        public unsafe void GoBeforeFirst()
        {
            if (invalidate())
            {
                Module1.gpk(m_pSR);
            }

            GC.KeepAlive(this);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool First()
        {
            bool status = false;
            if (invalidate())
            {
                // First, Next and Original return true only when the native call returns 1, and
                // false when the object is invalid.
                status = Module1.gpm(m_pSR) == 1;
            }
            GC.KeepAlive(this);
            return status;
        }

        /// <summary>
        /// Moves to the next entry; false past the last one.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool Next()
        {
            bool status = false;
            if (invalidate())
            {
                status = Module1.StepRepeatNext(m_pSR) == 1;
            }
            GC.KeepAlive(this);
            return status;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool Original()
        {
            bool status = false;
            if (invalidate())
            {
                status = Module1.gpl(m_pSR) == 1;
            }
            GC.KeepAlive(this);
            return status;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        private unsafe bool invalidate()
        {
            bool value = true;
            var m_pSR1 = m_pSR;
            // The null test comes first, so gpn is never called with a null pointer; a zero from
            // gpn also marks the object invalid and shows the message.
            if ((m_pSR1 == null) || (Module1.gpn(m_pSR1) == 0))
            {
                Gf.DisplayPIErrMsg("Invalid step and repeate object.");
                value = false;
            }

            GC.KeepAlive(this);
            return value;
        }

        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jpy();
            }
        }

        /// <summary>
        /// Frees the block with the 48-byte size used at allocation and nulls the pointer, so later
        /// calls fail validation.
        /// </summary>
        private unsafe void jpy()
        {
            Module1.delete(m_pSR, 48ul);
            m_pSR = null;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
