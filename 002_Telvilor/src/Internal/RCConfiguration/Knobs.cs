using System.Collections.Generic;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
    /// <summary>
    /// Contains list of Knobs
    /// </summary>
    public class Knobs
    {
        /// <summary>
        /// Gets or sets list of knobs
        /// </summary>
        [XmlElement("Knob")]
        public List<Knob> Controls;

        /// <summary>
        /// Constructor
        /// </summary>
        public Knobs()
        {
            // The list starts empty, so code reading a layout without Knob elements sees no knobs
            // rather than null.
            Controls = new List<Knob>();
        }
    }
}
