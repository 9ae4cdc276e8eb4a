// Stand-in for the 32-bit C++ standard library types the accounting program hands over:
// std::string (24 bytes: a 16-byte buffer or a pointer, then size at 16 and capacity at 20),
// std::vector (12 bytes: first, last, end of storage) and std::shared_ptr (object, control block).
using System;
using System.Runtime.InteropServices;
using System.Text;
using NativeRuntime;

namespace std
{
    [StructLayout(LayoutKind.Sequential, Size = 24)]
    public unsafe struct NativeString
    {
        public static void Assign(NativeString* s, string value)
        {
            byte[] bytes = Encoding.Default.GetBytes(value);
            byte* chars = (byte*)s;
            if (bytes.Length >= 16)
            {
                chars = (byte*)NativeHeap.Alloc(bytes.Length + 1);
                *(uint*)s = NativeHeap.Address(chars);
            }
            Marshal.Copy(bytes, 0, (IntPtr)chars, bytes.Length);
            chars[bytes.Length] = 0;
            *(uint*)((byte*)s + 16) = (uint)bytes.Length;
            *(uint*)((byte*)s + 20) = (uint)Math.Max(bytes.Length, 15);
        }
    }

    [StructLayout(LayoutKind.Sequential, Size = 12)]
    public struct ColumnVector { }

    [StructLayout(LayoutKind.Sequential, Size = 12)]
    public struct EntityInfoVector { }

    [StructLayout(LayoutKind.Sequential, Size = 12)]
    public struct TransactionVector { }

    public static unsafe class Vector
    {
        /// <summary>Gives the vector count zeroed elements of elementSize bytes; returns the first.</summary>
        public static byte* Assign(void* vector, int count, int elementSize)
        {
            byte* first = (byte*)NativeHeap.Alloc(count * elementSize);
            uint* v = (uint*)vector;
            v[0] = NativeHeap.Address(first);
            v[1] = v[2] = v[0] + (uint)(count * elementSize);
            return first;
        }
    }

    public struct EntitiesProviderPtr
    {
        public IntPtr Pointer;
        public IntPtr Control;
    }

    public struct RuleManagerPtr
    {
        public IntPtr Pointer;
        public IntPtr Control;
    }
}
