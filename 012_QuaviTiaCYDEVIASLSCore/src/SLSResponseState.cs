namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Success is zero; PartialSuccess sits between full success and failure.
    /// </summary>
    public enum SLSResponseState
    {
        Success = 0, 
        PartialSuccess, 
        Fail 
    }
}
