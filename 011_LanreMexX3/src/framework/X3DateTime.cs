using System.Globalization;

namespace LanreMex.X3.framework
{
    /// <summary>
    /// Dates as the web service gives them in its JSON results: YYYYMMDD.
    /// </summary>
    static class X3DateTime
    {
        public static System.DateTime DateTime(string x3Date)
        {
            return System.DateTime.ParseExact(x3Date, "yyyyMMdd", CultureInfo.InvariantCulture);
        }
    }
}
