namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Identifies the customer (account) a licensing call is made for.
    /// </summary>
    public class CustomerDescriptor
    {
        public string CustomerIdentifier { get; set; }
    }
}
