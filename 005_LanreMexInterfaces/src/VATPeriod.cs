using System;
using System.Xml.Serialization;

namespace LanreMex.Interfaces
{
    public class VATPeriod
    {
        /// <summary>
        /// The adapter's own key of the period; left out of XML output because its runtime type is
        /// open.
        /// </summary>
        [XmlIgnore]
        public object Identifier { get; set; }

        public DateTime StartDate { get; set; }

        public DateTime EndDate { get; set; }

        public bool IsSubmitted { get; set; }
    }
}
