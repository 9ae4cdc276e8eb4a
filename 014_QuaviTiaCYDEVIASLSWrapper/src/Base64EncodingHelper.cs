/*
 * Decodes a Base64 string and turns the bytes into text as UTF-8. It reports the outcome through a
 * bool return and out parameters rather than by throwing. Any exception raised while decoding is
 * logged and turned into an error object with code 100, and the text comes back as an empty
 * string.
 */
using log4net;
using System;
using System.Text;
namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    class Base64EncodingHelper : IBase64EncodingHelper
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(Base64EncodingHelper));

        /// <summary>
        /// Returns true with a null error on success. On failure it returns false, an empty string
        /// and a code-100 error whose description carries the exception message. Example: "SGk="
        /// gives the two bytes 0x48 0x69, which decode to "Hi".
        /// </summary>
        public bool Decode(string data, out string decryptedData, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "Decode";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;

            try
            {
                UTF8Encoding utf8Encoding = new UTF8Encoding();
                Decoder utf8Decoder = utf8Encoding.GetDecoder();
                // A null input or malformed Base64 throws here, and the catch below handles it.
                byte[] toDecodeArray = Convert.FromBase64String(data);

                // The array is sized from this count, so the chars produced below fill it exactly.
                int utf8CharCount = utf8Decoder.GetCharCount(toDecodeArray, 0, toDecodeArray.Length);
                char[] utf8DecodedCharArray = new char[utf8CharCount];
                utf8Decoder.GetChars(toDecodeArray, 0, toDecodeArray.Length, utf8DecodedCharArray, 0);
                funcRet = true;
                decryptedData = new string(utf8DecodedCharArray);
                error = null;
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception and will return an empty string: ", funcName), ex);
                funcRet = false;
                decryptedData = string.Empty;
                error = new global::QuaviTia.CYDEVIA.SLS.Core.Error();
                error.Code = 100;
                error.Name = "Base64 Decode Error";
                error.Description = string.Format("Error in base64Decode: {0}", ex.Message); ;
            }

            _log.Debug(string.Format("Leaving  {0}", funcName));
            return funcRet;
        }
    }
}
