namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISLSProperty
    {
        string Name { get; }
        string Value { get; }
    }
}
