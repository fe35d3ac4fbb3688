using System;
using System.Collections.Generic;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// Section of parameters for a slave device, "[Slave_Settings:&lt;id&gt;]".
	/// </summary>
	public class SlaveSettings : TelvilorDevice
	{
		public SlaveSettings(Section section)
			: base(section)
		{
			_ports = new List<Port>();

			if (section != null && section.Name != null && section.Name.Contains("Slave_Settings"))
			{
				// The id is the text after the first colon, "Slave_Settings:2" gives "2".
				int colonPos = section.Name.IndexOf(":");
				if (colonPos > 0)
					_id = section.Name.Substring(colonPos + 1);

				_name = Convert.ToString(section.KeyPairs["Model Name"]);
				_configurationFilePath = Convert.ToString(section.KeyPairs["ConfigurationfilePath"]);
			}
		}
	}
}
