/*
 * Describes an LED control read from XML attributes: enabled and disabled colors plus the id and
 * type of a parent control. The color accessors pass the raw attribute text through the inherited
 * GetRGBColor, and Validate requires both conversions to give non-empty text. CompareByIds orders
 * LEDs by Id and has the shape of Comparison<Led>, so it can be handed to List<Led>.Sort.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
    /// <summary>
    /// Contains information about Led option in RCManager
    /// </summary>
    public class Led : RCControl
    {
        /// <summary>
        /// Gets or sets enabled color
        /// </summary>
        [XmlAttribute("EnabledColor")]
        public string EnabledColor;

        /// <summary>
        /// Gets or sets disabled color
        /// </summary>
        [XmlAttribute("DisabledColor")]
        public string DisabledColor;

        /// <summary>
        /// Gets or sets parent id
        /// </summary>
        [XmlAttribute("ParentId")]
        public string ParentId;

        /// <summary>
        /// Gets or sets parent type
        /// </summary>
        [XmlAttribute("ParentType")]
        public string ParentType;

        /// <summary>
        /// Constructor
        /// </summary>
        public Led()
        {
            this.EnabledColor   = null;
            this.DisabledColor  = null;
            this.ParentId       = null;
            this.ParentType     = null;
        }

        /// <summary>
        /// Gets rgb enabled color
        /// </summary>
        public string GetRGBEnabledColor()
        {
            return GetRGBColor(this.EnabledColor);
        }
        
        /// <summary>
        /// Gets rgb disabled color
        /// </summary>
        public string GetRGBDisabledColor()
        {
            return GetRGBColor(this.DisabledColor);
        }

        public override Telvilor.WebGenerator.ValidationResult Validate()
        {
            // An empty or null conversion result marks the color text as unusable; the color
            // checks run before the Id checks, so a control with several problems reports only the
            // first.
            if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(this.GetRGBEnabledColor()))
            {
                return new Telvilor.WebGenerator.ValidationResult(false, "Wrong EnabledColor value. " + this.GetControlDescription());
            }

            if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(this.GetRGBDisabledColor()))
            {
                return new Telvilor.WebGenerator.ValidationResult(false, "Wrong DisabledColor value. " + this.GetControlDescription());
            }

            if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(this.Id))
            {
                return new Telvilor.WebGenerator.ValidationResult(false, "Wrong or empty Id value. " + this.GetControlDescription());
            }

            // int.Parse rejects non-numeric text and values outside the Int32 range, such as
            // "3000000000"; only the exception matters here, and the parsed value is discarded.
            try
            {
                int.Parse(this.Id);
            }
            catch
            {
                return new Telvilor.WebGenerator.ValidationResult(false, "Id value should be integer" + this.GetControlDescription());
            }

            // Unlike Frame and Text, no separate CheckSize call is made here.
            Telvilor.WebGenerator.ValidationResult result = this.CheckSizeAndPosition();
            if (!result.IsSuccessfull)
            {
                return result;
            }

            return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
        }

        /// <summary>
        /// Compares two Led's by their IDs
        /// </summary>
        public static int CompareByIds(Led led1, Led led2)
        {
            // Null LEDs sort before any non-null LED, and two nulls compare equal.
            if (null == led1)
            {
                if (null == led2)
                {
                    return 0;
                }
                else
                {
                    return -1;
                }
            }
            else
            {
                if (null == led2)
                {
                    return 1;
                }
            }

            string id1 = led1.Id;
            string id2 = led2.Id;

            if (null != id1 && null != id2)
            {
                // Ids are compared as integers when both parse, otherwise as strings.
                int n1, n2;
                // Numeric comparison keeps "9" before "10", which a string comparison would
                // reverse; if either Id is not an integer, such as "5" against "a",
                // string.CompareTo decides.
                if (int.TryParse(id1, out n1) && int.TryParse(id2, out n2))
                {
                    return n1.CompareTo(n2);
                }
                return id1.CompareTo(id2);
            }

            // Reached when at least one Id is null; a null first Id returns -1 whatever the second
            // Id is.
            if (null == id1) return -1;
            return 1;
        }
    }
}
