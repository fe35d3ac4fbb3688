/*
 * XML wrapper gathering each Text child element into Controls, created empty by the constructor.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Texts
	{
		[XmlElement("Text")]
		public System.Collections.Generic.List<Text> Controls;

		public Texts()
		{
			Controls = new System.Collections.Generic.List<Text>();
		}
	}
}
