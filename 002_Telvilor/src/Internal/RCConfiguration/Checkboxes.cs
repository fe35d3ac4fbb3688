/*
 * Same pattern for Checkbox child elements: XmlSerializer adds each one to Controls, which starts
 * as an empty list.
 */
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	public class Checkboxes
	{
		[XmlElement("Checkbox")]
		public System.Collections.Generic.List<Checkbox> Controls;

		public Checkboxes()
		{
			Controls = new System.Collections.Generic.List<Checkbox>();
		}
	}
}
