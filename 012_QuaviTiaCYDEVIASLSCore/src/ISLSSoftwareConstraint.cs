namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// A constraint on a licence or module (name, enforcement level, value).
    /// </summary>
    public interface ISLSSoftwareConstraint
    {
    }
}
