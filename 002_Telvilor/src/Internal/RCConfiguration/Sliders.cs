/*
 * XML wrapper gathering each Slider child element into Controls, created empty by the constructor.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Sliders
	{
		[XmlElement("Slider")]
		public System.Collections.Generic.List<Slider> Controls;

		public Sliders()
		{
			Controls = new System.Collections.Generic.List<Slider>();
		}
	}
}
