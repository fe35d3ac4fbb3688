using System.Collections.Generic;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
    /// <summary>
    /// Contains list of indicators
    /// </summary>
    public class Indicators
    {
        /// <summary>
        /// Gets or sets list of inidcators
        /// </summary>
        [XmlElement("Led")]
        public List<Led> Leds = new List<Led>();

        public Indicators()
        {
        }
    }
}
