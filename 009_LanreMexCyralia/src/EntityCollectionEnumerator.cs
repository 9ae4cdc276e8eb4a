/*
 * Adapts a native enumerator so each element comes out as an EntityObject built by the owning
 * proxy. Moving and resetting pass straight through to the native enumerator.
 */
namespace LanreMex.Cyralia
{
    using System.Collections;

    public class EntityCollectionEnumerator : IEnumerator
    {
        #region Fields

        private IEnumerator NativeEnumerator = null;

        private BaseTypeProxy Proxy = null;

        #endregion

        public EntityCollectionEnumerator(IEnumerator nativeEnumerator, BaseTypeProxy proxy)
        {
            this.NativeEnumerator = nativeEnumerator;
            this.Proxy = proxy;
        }

        #region IEnumerator

        public object Current
        {
            get
            {
                EntityObject current = null;

                object nativeItem = this.NativeEnumerator.Current;
                if (nativeItem != null)
                {
                    // Every read of Current creates a new wrapper, so two reads at one position
                    // give distinct objects. A null native item stays null.
                    current = this.Proxy.CreateItem(nativeItem);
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
