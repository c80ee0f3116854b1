// Stand-in for the host editor's native side: the C++ memory helpers the wrappers call.
using System;
using System.Runtime.InteropServices;

partial class Module1
{
    internal static unsafe void* @new(ulong size) => (void*)Marshal.AllocHGlobal((IntPtr)(long)Math.Max(size, 1UL));

    internal static unsafe void delete(void* p)
    {
        if (p == null) return;
        HostStandIn.Handles.Free(p);
        Marshal.FreeHGlobal((IntPtr)p);
    }

    internal static unsafe void delete(void* p, ulong size) => delete(p);

    internal static unsafe void ___CxxCallUnwindDelDtor(delegate*<void*, void> dtor, void* p) => dtor(p);
}
