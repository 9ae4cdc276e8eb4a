namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSProperty : ISLSProperty
    {
        public string Name { get; set; }
        public string Value { get; set; }
    }
}
