using System;
using System.Runtime.InteropServices;

namespace msclr.interop
{
    // new[] and delete[] of the native buffers that marshalling hands to native code.
    internal static class NativeMethods
    {
        public static unsafe void* NewArray(int size)
        {
            return (void*)Marshal.AllocHGlobal(size);
        }

        public static unsafe void DeleteArray(void* ptr)
        {
            Marshal.FreeHGlobal((IntPtr)ptr);
        }
    }
}
