using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	/// <summary>
	/// Collects the repeated Panel elements directly. The constructor guarantees a non-null list
	/// even when none are present.
	/// </summary>
	public class Panels
	{
		[XmlElement("Panel")]
		public System.Collections.Generic.List<Panel> Controls;

		public Panels()
		{
			Controls = new System.Collections.Generic.List<Panel>();
		}
	}
}
