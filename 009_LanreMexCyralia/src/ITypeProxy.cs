/*
 * Contract for wrapping a native type: create empty items or collections, wrap existing native
 * objects, or fetch one item by key.
 */
namespace LanreMex.Cyralia
{
    using System.Collections;
    using System.Diagnostics.CodeAnalysis;

    public interface ITypeProxy
    {
        string Name { get; }
        EntityCollection CreateCollection();
        EntityCollection CreateCollection(IEnumerable nativeCollection);
        EntityObject CreateItem();
        EntityObject CreateItem(object nativeObject);
        EntityObject FetchItem(long primaryKey);
    }
};
