/*
 * XML wrapper that collects each Button child element into Controls, a list the constructor
 * creates empty.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Buttons
	{
		[XmlElement("Button")]
		public System.Collections.Generic.List<Button> Controls;

		public Buttons()
		{
			Controls = new System.Collections.Generic.List<Button>();
		}
	}
}
