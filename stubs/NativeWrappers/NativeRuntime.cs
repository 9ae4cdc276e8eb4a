// Stand-in for the native runtime of the 32-bit accounting program that loads the managed code in
// its own process: its heap (operator new) and the virtual-method tables of its objects. The data
// structures it hands over are laid out for 32 bits, pointers included, so NativeHeap serves memory
// below 4 GB (mmap with MAP_32BIT). Code pointers can't be 32-bit on this 64-bit machine, so an
// object's first field points at a table of full-width function pointers.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace NativeRuntime
{
    public static unsafe class NativeHeap
    {
        private const int ChunkSize = 1 << 20;
        private static byte* _next;
        private static int _left;
        private static readonly object _lock = new object();

        [DllImport("libc", SetLastError = true)]
        private static extern IntPtr mmap(IntPtr addr, UIntPtr length, int prot, int flags, int fd, IntPtr offset);

        /// <summary>Zeroed memory below 4 GB; the host keeps it for the life of the process.</summary>
        public static void* Alloc(int size)
        {
            size = (size + 7) & ~7;
            lock (_lock)
            {
                if (size > _left)
                {
                    int length = Math.Max(size, ChunkSize);
                    // PROT_READ|PROT_WRITE, MAP_PRIVATE|MAP_ANONYMOUS|MAP_32BIT
                    IntPtr chunk = mmap(IntPtr.Zero, (UIntPtr)(uint)length, 3, 0x62, -1, IntPtr.Zero);
                    if (chunk == new IntPtr(-1))
                        throw new OutOfMemoryException("mmap below 4 GB failed, errno " + Marshal.GetLastWin32Error());
                    _next = (byte*)chunk;
                    _left = length;
                }
                byte* p = _next;
                _next += size;
                _left -= size;
                return p;
            }
        }

        /// <summary>The 32-bit pointer a native structure holds for p.</summary>
        public static uint Address(void* p)
        {
            return checked((uint)(ulong)p);
        }
    }

    public static unsafe class NativeObject
    {
        private static readonly List<Delegate> _methods = new List<Delegate>();

        /// <summary>Lays out an object whose first field points at the table of its virtual methods.</summary>
        public static IntPtr New(params Delegate[] methods)
        {
            IntPtr* table = (IntPtr*)Marshal.AllocHGlobal(IntPtr.Size * methods.Length);
            for (int i = 0; i < methods.Length; i++)
            {
                table[i] = Marshal.GetFunctionPointerForDelegate(methods[i]);
            }
            lock (_methods)
            {
                _methods.AddRange(methods); // the table points at them for the life of the process
            }
            IntPtr obj = Marshal.AllocHGlobal(IntPtr.Size);
            *(IntPtr**)obj = table;
            return obj;
        }

        /// <summary>The virtual method in the given slot of the object's table.</summary>
        public static T Method<T>(void* obj, int slot) where T : Delegate
        {
            return Marshal.GetDelegateForFunctionPointer<T>((*(IntPtr**)obj)[slot]);
        }
    }
}
