/*
 * XML wrapper gathering each Image child element into Controls, created empty by the constructor.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Images
	{
		[XmlElement("Image")]
		public System.Collections.Generic.List<Image> Controls;

		public Images()
		{
			Controls = new System.Collections.Generic.List<Image>();
		}
	}
}
