/*
 * Wraps the native filter enumerator so that iterating Filters yields a Filter around each native
 * filter. MoveNext and Reset forward directly to the native enumerator.
 */
namespace LanreMex.Cyralia
{
    using System.Collections;

    public class FilterEnumerator : IEnumerator
    {
        #region Fields

        private IEnumerator NativeEnumerator = null;

        #endregion

        public FilterEnumerator(IEnumerator nativeEnumerator)
        {
            this.NativeEnumerator = nativeEnumerator;
        }

        #region IEnumerator

        public object Current
        {
            get
            {
                Filter current = null;

                object nativeItem = this.NativeEnumerator.Current;
                if (nativeItem != null)
                {
                    // A new wrapper is built on every read of Current; a null native item comes
                    // back as null.
                    current = new Filter(nativeItem);
                }

                return current;
            }
        }

        public bool MoveNext()
        {
            return this.NativeEnumerator.MoveNext();
        }

        public void Reset()
        {
            this.NativeEnumerator.Reset();
        }
        #endregion
    }
}
