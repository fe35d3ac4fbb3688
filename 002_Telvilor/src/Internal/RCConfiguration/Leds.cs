using System.Collections.Generic;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
    /// <summary>
    /// Contains list of leds
    /// </summary>
    public class Leds
    {
        /// <summary>
        /// Gets or sets list of leds
        /// </summary>
        [XmlElement("Led")]
        public List<Led> Controls;

        /// <summary>
        /// Constructor
        /// </summary>
        public Leds()
        {
            // The list starts empty, so code reading a layout without Led elements sees no LEDs
            // rather than null.
            Controls = new List<Led>();
        }        
    }
}
