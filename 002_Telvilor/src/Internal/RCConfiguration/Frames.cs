/*
 * XML wrapper gathering each Frame child element into Controls, created empty by the constructor.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Frames
	{
		[XmlElement("Frame")]
		public System.Collections.Generic.List<Frame> Controls;

		public Frames()
		{
			Controls = new System.Collections.Generic.List<Frame>();
		}
	}
}
