/*
 * Id, Name and Type of a device port, each read from a same-named XML attribute and left null when
 * absent.
 */
using System;
using System.Xml;
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration
{
	public class DevicePort
	{
		[XmlAttribute("Id")]
		public string Id;
		[XmlAttribute("Name")]
		public string Name;
		[XmlAttribute("Type")]
		public string Type;

		public DevicePort()
		{
			Id = null;
			Name = null;
			Type = null;
		}
	}
}
