/*
 * Marshals managed strings into native memory for one marshalling scope. NativeBufferHandle
 * encodes the string with the system default ANSI code page into a zero-terminated buffer.
 * UnicodeStringMarshaler copies it as UTF-16 into global memory. Each writes the native pointer
 * into the caller's slot and releases its memory on Dispose, which a marshal_context invokes
 * during cleanup.
 */
using System;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

namespace msclr.interop
{
    // Releases a native character buffer when the marshalling scope ends.
    internal class NativeBufferHandle : context_node_base, IDisposable
    {
        private unsafe sbyte* _ptr;

        /// <summary>
        /// Allocates one extra byte for the terminating zero, so "abc" takes 4 bytes. A null string
        /// leaves _ptr null, and null is written to the caller.
        /// </summary>
        public unsafe NativeBufferHandle(sbyte** _to_object, string _from_object)
        {
            if (_from_object != null)
            {
                byte[] bytes = System.Text.Encoding.Default.GetBytes(_from_object);
                _ptr = (sbyte*)NativeMethods.NewArray(bytes.Length + 1);
                Marshal.Copy(bytes, 0, (IntPtr)_ptr, bytes.Length);
                _ptr[bytes.Length] = 0;
            }
            *_to_object = _ptr;
        }

        private unsafe void FreeBuffer()
        {
            NativeMethods.DeleteArray((void*)_ptr);
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual unsafe void Dispose(bool disposing)
        {
            // Both branches release the same buffer through DeleteArray.
            if (disposing)
            {
                NativeMethods.DeleteArray((void*)_ptr);
            }
            else
            {
                FreeBuffer();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    // Holds a Unicode copy of a managed string in unmanaged memory and frees it on disposal.
    internal class UnicodeStringMarshaler : context_node_base, IDisposable
    {
        private IntPtr _ip;

        public unsafe UnicodeStringMarshaler(char** _to_object, string _from_object)
        {
            // A null string yields IntPtr.Zero, which FreeString then skips.
            _ip = Marshal.StringToHGlobalUni(_from_object);
            *_to_object = (char*)_ip.ToPointer();
        }

        private void FreeString()
        {
            if (_ip != IntPtr.Zero)
            {
                Marshal.FreeHGlobal(_ip);
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                FreeString();
            }
            else
            {
                FreeString();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
