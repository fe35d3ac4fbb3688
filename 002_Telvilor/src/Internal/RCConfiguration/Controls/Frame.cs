/*
 * Describes a frame control read from XML attributes: a border flag and an optional label.
 * Validate returns the first failure of the inherited size check, then of the size-and-position
 * check, or else a success result.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
    public class Frame : RCControl
    {        
        /// <summary>
        /// Gets or sets if frame is visible
        /// </summary>
        [XmlAttribute("Border")]
        public bool Border;

        /// <summary>
        /// Gets or sets text label of the frame
        /// </summary>
        [XmlAttribute("Label")]
        public string Label;

        public Frame()
        {
            // XmlSerializer calls this constructor before applying attributes, so these values
            // remain when an attribute is missing.
            this.Border = false;            
            this.Label = null;
        }

        public override Telvilor.WebGenerator.ValidationResult Validate()
        {         
            Telvilor.WebGenerator.ValidationResult result = this.CheckSize();
            if (!result.IsSuccessfull)
            {
                return result;
            }

            result = this.CheckSizeAndPosition();
            if (!result.IsSuccessfull)
            {
                return result;
            }

            return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
        }
    }
}
