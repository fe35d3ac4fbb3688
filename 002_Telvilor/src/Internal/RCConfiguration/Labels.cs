using System.Collections.Generic;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
    /// <summary>
    /// Contains list of labels
    /// </summary>
    public class Labels
    {
        /// <summary>
        /// Gets or sets list of labels
        /// </summary>
        [XmlElement("Label")]
        public List<Label> Controls;

        /// <summary>
        /// Constructor
        /// </summary>
        public Labels()
        {
            // The list starts empty, so code reading a layout without Label elements sees no
            // labels rather than null.
            Controls = new List<Label>();
        }
    }
}
