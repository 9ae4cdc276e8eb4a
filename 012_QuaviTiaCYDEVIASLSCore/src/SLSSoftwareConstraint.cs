namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSSoftwareConstraint : ISLSSoftwareConstraint
    {
        public string Name { get; set; }
        public string EnforcementLevel { get; set; }
        public string Value { get; set; }
    }
}
