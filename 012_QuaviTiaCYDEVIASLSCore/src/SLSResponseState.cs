namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Success is zero; Warning sits between full success and Error.
    /// </summary>
    public enum SLSResponseState
    {
        Success = 0, 
        Warning, 
        Error 
    }
}
