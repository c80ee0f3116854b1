/*
 * Holds a mutable point in public x, y, dx, dy and direction fields; both constructors zero dx, dy
 * and direction, and Dispose releases nothing because its virtual Dispose(bool) is empty.
 */
using System;

namespace WeldeNor
{
    public class DPoint : IDisposable
    {
        public double x;
        public double y;
        public double dx;
        public double dy;
        public int direction;

        public DPoint(double xx, double yy)
        {
            x = xx;
            y = yy;
            dx = 0;
            dy = 0;
            direction = 0;
        }

        public DPoint()
        {
            x = 0;
            y = 0;
            dx = 0;
            dy = 0;
            direction = 0;
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
