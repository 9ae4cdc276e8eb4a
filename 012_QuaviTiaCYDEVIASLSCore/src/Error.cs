namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// One failure reported in a response: a numbered code (1-18 from the licence service, 100 and
    /// up from the SDK itself), a short name and a description.
    /// </summary>
    public class Error
    {
        public int Code { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
    }
}
