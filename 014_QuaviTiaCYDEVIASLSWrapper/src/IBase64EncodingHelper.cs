namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    interface IBase64EncodingHelper
    {
        bool Decode(string data, out string decryptedData, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);
    }
}
