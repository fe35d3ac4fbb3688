/*
 * Holds Position and Size as raw attribute strings, both null until XML deserialization sets them.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls {
    public class ViewControl {
        [XmlAttribute("Position")]
        public string Position;
        [XmlAttribute("Size")]
        public string Size;

        #region Constractors

        public ViewControl() {
            Position = null;
            Size = null;
        }

        #endregion
    }
}
