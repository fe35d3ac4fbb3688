using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{    
    /// <summary>
    /// Contains information about Text option in RCManager
    /// </summary>
    public class Text : RCControl
    {        
        /// <summary>
        /// Gets or sets control type Text
        /// </summary>
        [XmlAttribute("Value")]
        public string Value;

        /// <summary>
        /// Gets or sets font name
        /// </summary>
        [XmlAttribute("Font")]
        public string Font;

        /// <summary>        
        /// Gets or sets Color
        /// </summary>
        [XmlAttribute("Color")]
        public string Color;

        /// <summary>
        /// Constructor
        /// </summary>
        public Text()
        {
            this.Value = null;            
            this.Font = null;
            this.Color = null;
        }

        /// <summary>
        /// Gets text color
        /// </summary>
        public string GetTextColor()
        {
            return GetRGBColor(Color);
        }
        
        /// <summary>
        /// Fails when the colour does not convert; the message says EnabledColor even though Color
        /// is the field checked. Size is checked next, then size with position, and the first
        /// failure is returned.
        /// </summary>
        public override Telvilor.WebGenerator.ValidationResult Validate()
        {
            if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(this.GetTextColor()))
            {
                return new Telvilor.WebGenerator.ValidationResult(false, "Wrong EnabledColor value. " + this.GetControlDescription());
            }
            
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
