namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Result of checking a signed document; only OK means the signature holds.
    /// </summary>
    enum DocumentState
    {
        OK,
        NoSignature,
        MultipleSignatures,
        Invalid,
        InvalidChain,
        Unknown
    }
}
