/*
 * Turns a parsed ini section into Master device settings. All fields are reset first, so a null
 * section, or one whose name lacks Master_Settings, leaves them null; otherwise Id comes from the
 * section name and the other values from KeyPairs.
 */
using System;
using System.Collections.Generic;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// Section of parameters for Master devices.
	/// </summary>
	public class MasterSettings : TelvilorDevice
	{
		private string _ip;
		private string _port;

		public string IP
		{
			get{ return _ip; }
		}
		
		public string Port
		{
			get{ return _port; }
		}

        public MasterSettings(Section section)
            : base(section)
		{
			_id = null;
			_name = null;
			_ip = null;
			_port = null;
			_ports = new List<Port>();
			_configurationFilePath = null;

			if (section != null && section.Name != null && section.Name.Length > 0 && section.Name.Contains("Master_Settings"))
			{
				// E.g. "Master_Settings:2" gives Id "2"; with no colon, Id stays null.
				int colonPos = section.Name.IndexOf(":");
				if ( colonPos > 0)
					_id = section.Name.Substring(colonPos + 1);

                // A missing key reads as null from the Hashtable, and Convert.ToString turns that
                // null into an empty string.
                _name = Convert.ToString(section.KeyPairs["Model Name"]);
                _ip = Convert.ToString(section.KeyPairs["IP Address"]);
                _port = Convert.ToString(section.KeyPairs["Port"]);

                _configurationFilePath = Convert.ToString(section.KeyPairs["ConfigurationfilePath"]);
			}
		}
	}
}
