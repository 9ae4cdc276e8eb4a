/*
 * Holds a company name and an identifier that XML serialization skips.
 */
using System.Xml.Serialization;

namespace LanreMex.Interfaces
{
    public class AvailableCompany
    {
        public string CompanyName { get; set; }

        [XmlIgnore]
        public object Identifier { get; set; }
    }
}
