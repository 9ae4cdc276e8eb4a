/*
 * context_node_base is the base type for marshalling helpers such as those in cstring.cs. A
 * marshal_context keeps the objects created while marshalling in _clean_up_list. When the context
 * is disposed, it disposes each IDisposable entry in insertion order.
 */
using System;
using System.Collections.Generic;

namespace msclr.interop
{
    internal class context_node_base
    {
        public context_node_base()
        {
        }

        public static bool _Needs_Context = true;
    }

    internal partial class marshal_context : IDisposable
    {
        internal readonly LinkedList<object> _clean_up_list = new LinkedList<object>();

        public marshal_context()
        {
        }

        private void cleanup()
        {
            LinkedList<object>.Enumerator it = _clean_up_list.GetEnumerator();

            while (it.MoveNext())
            {
                // Entries that are not IDisposable are skipped rather than causing an error.
                IDisposable cu = it.Current as IDisposable;
                if (cu != null)
                {
                    cu.Dispose();
                }
            }
        }

        /// <summary>
        /// Cleanup runs only on the disposing path; the list itself is not cleared afterwards.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                cleanup();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
