/*
 * Wraps host plug-in values for managed callers: an event holder with a single handler, a distance
 * tied to job units, a point made of two distances, and a rectangle backed by native memory.
 * EDistance stores the raw number with the unit code current when it was set, and asks Module1 to
 * convert it on every read. EPoint builds on two such distances. ERect owns a 24-byte native
 * buffer from Module1.@new, and each accessor checks that pointer through invalidate before using
 * it. Disposing an ERect frees the buffer and nulls the pointer; after that, reads return
 * defaults, writes are dropped, and each call reports an error message.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
    /// <summary>
    /// Holds at most one WindowFound handler, together with an event number given at construction.
    /// </summary>
    public class GCAPPEvent
    {
        private GCAPPEventProc _WindowFound;

        private int nEvent;

        /// <summary>
        /// Adding keeps the first handler and ignores later ones until it is removed. Removing
        /// clears the stored handler whatever delegate is passed, so a remove followed by an add
        /// replaces it.
        /// </summary>
        public event GCAPPEventProc WindowFound
        {
            add
            {
                if (this._WindowFound == null)
                {
                    this._WindowFound = value;
                }
            }
            remove
            {
                this._WindowFound = null;
            }
        }

        public GCAPPEvent(int nevent)
        {
            this._WindowFound = null;
            this.nEvent = nevent;
        }

        public GCAPPEvent()
        {
            this._WindowFound = null;
            this.nEvent = 0;
        }
    }

    public class EDistance : IDisposable
    {
        /// <summary>
        /// A host distance: the number is kept with the job units it was given in, and read back in
        /// the units current at the time (006's CheckNumValueIsValid sets a bound in inches and
        /// compares it in the active unit).
        /// </summary>
        private double m_dValue;

        /// <summary>
        /// Unit code read from the host when Value is set; the getter passes it back so the host
        /// can convert m_dValue to the unit in effect at read time.
        /// </summary>
        private int m_nUnits;

        public EDistance(EDistance d)
        {
            // A copy takes the same distance; later changes to either one do not reach the other.
            this.m_dValue = d.m_dValue;
            this.m_nUnits = d.m_nUnits;
        }

        /// <summary>
        /// Writes m_dValue directly without asking the host, so m_nUnits keeps its default of 0
        /// rather than the current job unit.
        /// </summary>
        public EDistance()
        {
            this.m_dValue = 0.0;
        }

        public EDistance(double d)
        {
            // Goes through the Value setter so the current job unit is captured at construction;
            // the implicit conversion from double takes this path too.
            this.Value = d;
        }

        /// <summary>A plain number where a distance is taken (006 passes numbers to OffsetMarked, InsertBufferTo, ...).</summary>
        public static implicit operator EDistance(double d) => new EDistance(d);

        private unsafe void dtor()
        {
        }

        public virtual unsafe double Value
        {
            get
            {
                double result;
                try
                {
                    // A new GL object is requested on each read, and the stored number and unit
                    // are handed to GdistanceDValue, so the same EDistance can read back
                    // differently after the active unit changes.
                    result = global::Module1.GdistanceDValue(global::Module1.CreateGLObj(), this.m_dValue, this.m_nUnits);
                }
                finally
                {
                    // Keeps this object reachable until the native call has returned.
                    GC.KeepAlive(this);
                }
                return result;
            }
            set
            {
                this.m_dValue = value;
                // The unit is sampled right after storing the number, so both fields change
                // together on each set.
                this.m_nUnits = global::Module1.GdistanceUnits(global::Module1.CreateGLObj());
            }
        }

        /// <summary>
        /// dtor has an empty body, so disposing an EDistance releases nothing beyond suppressing
        /// finalization.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool A_0)
        {
            if (A_0)
            {
                this.dtor();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    public class EPoint : IDisposable
    {
        private EDistance m_pdx;

        private EDistance m_pdy;

        public EPoint(EPoint p)
        {
            // Each coordinate gets a new EDistance that holds the same value as the source, not a
            // shared reference to the source's EDistance object.
            this.m_pdx = new EDistance(p.m_pdx);
            this.m_pdy = new EDistance(p.m_pdy);
        }

        public EPoint(EDistance pdx, EDistance pdy)
        {
            // The passed distances are copied by value, so later changing pdx or pdy does not
            // change this point.
            this.m_pdx = new EDistance(pdx);
            this.m_pdy = new EDistance(pdy);
        }

        public EPoint()
        {
            this.m_pdx = new EDistance();
            this.m_pdy = new EDistance();
        }

        private unsafe void dtor()
        {
        }

        /// <summary>
        /// The setter stores the given reference as it is, unlike the constructors, which copy; a
        /// point whose X is set this way shares that EDistance with the caller.
        /// </summary>
        public virtual EDistance X
        {
            get
            {
                return this.m_pdx;
            }
            set
            {
                this.m_pdx = value;
            }
        }

        public virtual EDistance Y
        {
            get
            {
                return this.m_pdy;
            }
            set
            {
                this.m_pdy = value;
            }
        }

        /// <summary>
        /// Writes through the existing EDistance objects, so each coordinate takes the current job
        /// unit; if X or Y was assigned a shared EDistance, the caller's object changes too.
        /// Example: SetCoordinates(2.0, 3.5) stores 2.0 and 3.5 with the same unit code.
        /// </summary>
        public unsafe void SetCoordinates(double dx, double dy)
        {
            try
            {
                this.m_pdx.Value = dx;
                this.m_pdy.Value = dy;
            }
            finally
            {
                GC.KeepAlive(this);
            }
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool A_0)
        {
            if (A_0)
            {
                this.dtor();
            }
        }

        public void Dispose()
        {
            try
            {
                this.Dispose(true);
                GC.SuppressFinalize(this);
            }
            finally
            {
                GC.KeepAlive(this);
            }
        }
    }

    public class ERect : IDisposable
    {
        /// <summary>
        /// Points to a 24-byte buffer prepared by GLABSRECTSInit; it is null after dtor, which is
        /// the state invalidate checks.
        /// </summary>
        private unsafe global::PlugInRect* m_pRct;

        public unsafe ERect()
        {
            // The pointer kept is whatever GLABSRECTSInit returns for the freshly allocated
            // buffer.
            this.m_pRct = global::Module1.GLABSRECTSInit((global::PlugInRect*)global::Module1.@new(24UL));
        }

        private unsafe void dtor()
        {
            global::PlugInRect* ptr = this.m_pRct;
            // The null check and reset make a second Dispose a no-op instead of deleting the same
            // buffer twice.
            if (ptr != null)
            {
                // Frees the buffer with the same 24-byte size used when allocating it.
                global::Module1.delete((void*)ptr, 24UL);
                this.m_pRct = null;
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Each getter returns 0.0 and each setter drops the value once the native rectangle is
        /// gone; invalidate shows the error message in both cases.
        /// </summary>
        public virtual unsafe double xMin
        {
            get
            {
                double result = 0.0;
                try
                {
                    if (this.invalidate())
                    {
                        result = global::Module1.GLABSRECTSxMin(this.m_pRct);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
                return result;
            }
            set
            {
                try
                {
                    if (this.invalidate())
                    {
                        global::Module1.GLABSRECTSxMin(this.m_pRct, value);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
            }
        }

        public virtual unsafe double yMin
        {
            get
            {
                double result = 0.0;
                try
                {
                    if (this.invalidate())
                    {
                        result = global::Module1.GLABSRECTSyMin(this.m_pRct);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
                return result;
            }
            set
            {
                try
                {
                    if (this.invalidate())
                    {
                        global::Module1.GLABSRECTSyMin(this.m_pRct, value);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
            }
        }

        public virtual unsafe double xMax
        {
            get
            {
                double result = 0.0;
                try
                {
                    if (this.invalidate())
                    {
                        result = global::Module1.GLABSRECTSxMax(this.m_pRct);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
                return result;
            }
            set
            {
                try
                {
                    if (this.invalidate())
                    {
                        global::Module1.GLABSRECTSxMax(this.m_pRct, value);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
            }
        }

        public virtual unsafe double yMax
        {
            get
            {
                double result = 0.0;
                try
                {
                    if (this.invalidate())
                    {
                        result = global::Module1.GLABSRECTSyMax(this.m_pRct);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
                return result;
            }
            set
            {
                try
                {
                    if (this.invalidate())
                    {
                        global::Module1.GLABSRECTSyMax(this.m_pRct, value);
                    }
                }
                finally
                {
                    GC.KeepAlive(this);
                }
            }
        }

        /// <summary>
        /// One invalidate check up front means a disposed rectangle reports a single error instead
        /// of four. The values are written in order with no check that min is below max, so Set(0,
        /// 0, 10, 5) stores exactly those bounds.
        /// </summary>
        public void Set(double dxmin, double dymin, double dxmax, double dymax)
        {
            if (!this.invalidate())
            {
                return;
            }
            this.xMin = dxmin;
            this.yMin = dymin;
            this.xMax = dxmax;
            this.yMax = dymax;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsEmpty()
        {
            bool result = false;
            try
            {
                if (this.invalidate())
                {
                    // Only a native result of exactly 1 counts as true; any other value gives
                    // false.
                    result = global::Module1.GLABSRECTSIsEmpty(this.m_pRct) == 1;
                }
            }
            finally
            {
                GC.KeepAlive(this);
            }
            return result;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsValid()
        {
            bool result = false;
            try
            {
                if (this.invalidate())
                {
                    result = global::Module1.GLABSRECTSIsValid(this.m_pRct) == 1;
                }
            }
            finally
            {
                GC.KeepAlive(this);
            }
            return result;
        }

        /// <summary>
        /// Zeroes all four bounds through the property setters, after the same single up-front
        /// check as Set.
        /// </summary>
        public void SetEmpty()
        {
            if (!this.invalidate())
            {
                return;
            }
            this.xMin = 0.0;
            this.yMin = 0.0;
            this.xMax = 0.0;
            this.yMax = 0.0;
        }

        /// <summary>
        /// Copies the rectangle into the caller's buffer and returns that same pointer, so calls
        /// can be chained; when the rectangle is gone, a is returned untouched.
        /// </summary>
        public unsafe global::CGCRect* ToGCRect(global::CGCRect* a)
        {
            try
            {
                if (this.invalidate())
                {
                    global::Module1.GLABSRECTSLoadRect(this.m_pRct, a);
                }
            }
            finally
            {
                GC.KeepAlive(this);
            }
            return a;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        private unsafe bool invalidate()
        {
            bool result = true;
            if (this.m_pRct == null)
            {
                Gf.DisplayPIErrMsg("ERect object is NULL");
                result = false;
            }
            GC.KeepAlive(this);
            return result;
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool A_0)
        {
            if (A_0)
            {
                this.dtor();
            }
        }

        /// <summary>
        /// Dispose(true) runs dtor and frees the native buffer. The object can still be called
        /// afterwards, but every accessor takes the null branch of invalidate.
        /// </summary>
        public void Dispose()
        {
            try
            {
                this.Dispose(true);
                GC.SuppressFinalize(this);
            }
            finally
            {
                GC.KeepAlive(this);
            }
        }
    }
}
