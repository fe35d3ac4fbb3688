using System.Collections.Generic;
using System.IO;
using Telvilor.Internal.Configuration.Sections;
using Telvilor.Internal.RCConfiguration;
using Telvilor.Internal.RCConfiguration.Controls;
using Telvilor.WebGenerator;

namespace Telvilor.Internal.Configuration
{
	/// <summary>
	/// PUBLIC: TelvilorConf.ini as the configuration program writes it: [Master_Settings:N],
	/// [Device_Ports:N], [Slave_Settings:N], one "[Type:DeviceId:DeviceNum]" section per mapped port,
	/// [Macros], [Web_Page_Settings] and [Working_Directory_Folder].
	/// </summary>
	public class INIConfiguration
	{
		private const string MASTER_SECTION = "Master_Settings:";
		private const string SLAVE_SECTION = "Slave_Settings:";
		private const string MACROS_SECTION = "Macros";
		private const string WEB_PAGE_SECTION = "Web_Page_Settings";
		private const string WORKING_DIRECTORY_SECTION = "Working_Directory_Folder";

		public MasterSettings MasterSettings;
		public List<SlaveSettings> SlaveSettings = new List<SlaveSettings>();
		public Macros Macros;
		public WebPageSettings WebPageSettings;
		public WorkingDirectoryFolder WorkingDirectoryFolder;

		private List<Port> _ports = new List<Port>();

		/// <summary>
		/// PUBLIC: Reads the file. Returns false when it is missing or unreadable, when a line stands
		/// outside any section, when a section header is not closed, or when a port section does not
		/// parse.
		/// </summary>
		public bool LoadFromFile(string iniFileName)
		{
			try
			{
				Section section = null;
				List<string> lines = null;
				foreach (string rawLine in File.ReadAllLines(iniFileName))
				{
					string line = rawLine.Trim();
					if (line.Length == 0)
						continue;

					if (line.StartsWith("["))
					{
						if (!line.EndsWith("]"))
							return false;
						AddSection(section, lines);
						section = new Section();
						section.Name = line.Substring(1, line.Length - 2).Trim();
						lines = new List<string>();
						continue;
					}
					if (section == null)
						return false;

					// Keys and values are split at the first '=' and trimmed ("Model Name = RC-63DL").
					// Lines without '=' ([Device_Ports:N] names) and every [Macros] line are kept as
					// they are, in file order.
					int pos = line.IndexOf("=");
					if (pos < 0 || section.Name == MACROS_SECTION)
						lines.Add(line);
					else
						section.KeyPairs[line.Substring(0, pos).Trim()] = line.Substring(pos + 1).Trim();
				}
				AddSection(section, lines);
				return true;
			}
			catch
			{
				return false;
			}
		}

		private void AddSection(Section section, List<string> lines)
		{
			if (section == null)
				return;

			string name = section.Name;
			if (name.StartsWith(MASTER_SECTION))
				MasterSettings = new MasterSettings(section);
			else if (name.StartsWith(SLAVE_SECTION))
				SlaveSettings.Add(new SlaveSettings(section));
			else if (name == MACROS_SECTION)
			{
				Macros = new Macros();
				Macros.Names.AddRange(lines);
			}
			else if (name == WEB_PAGE_SECTION)
				WebPageSettings = new WebPageSettings(section);
			else if (name == WORKING_DIRECTORY_SECTION)
				WorkingDirectoryFolder = new WorkingDirectoryFolder(section);
			else if (name.Split(':').Length == 3)
			{
				// "Type:DeviceId:DeviceNum", e.g. "IR:5:2". [Device_Ports:N] has one colon and only
				// lists the port names of a controller, which no page uses.
				Port port = new Port(name);
				port.SetDevice(section);
				_ports.Add(port);
			}
		}

		/// <summary>
		/// PUBLIC: Checks that the master, the output folder and the web page settings are present,
		/// that the master's RC layout (and every slave layout that exists) loads, and that every
		/// control in them is valid. Returns the first failure.
		/// </summary>
		public ValidationResult Validate()
		{
			if (MasterSettings == null || Utils.IsNullOrEmpty(MasterSettings.ID))
				return new ValidationResult(false, "Missing [Master_Settings:<id>] section.");
			if (WorkingDirectoryFolder == null || Utils.IsNullOrEmpty(WorkingDirectoryFolder.Path))
				return new ValidationResult(false, "Missing [Working_Directory_Folder] Path.");
			if (WebPageSettings == null)
				return new ValidationResult(false, "Missing [Web_Page_Settings] section.");

			ValidationResult result = ValidateControls(MasterSettings.ConfigurationFilePath);
			// Slave pages are built without controls when the slave has no layout file.
			foreach (SlaveSettings slave in SlaveSettings)
			{
				if (result.IsSuccessfull && File.Exists(slave.ConfigurationFilePath))
					result = ValidateControls(slave.ConfigurationFilePath);
			}
			return result;
		}

		private ValidationResult ValidateControls(string fileName)
		{
			DeviceXml xml = RCXmlConfiguration.Load(fileName);
			if (xml == null)
				return new ValidationResult(false, "Could not load RC configuration file '" + fileName + "'.");

			foreach (RCControl control in xml.GetAllControls())
			{
				ValidationResult result = control.Validate();
				if (!result.IsSuccessfull)
					return result;
			}
			return ValidationResult.GetSuccefullResult();
		}

		/// <summary>
		/// PUBLIC: Every port section, in file order.
		/// </summary>
		public List<Port> GetAllConnectedDevices()
		{
			return _ports;
		}

		/// <summary>
		/// PUBLIC: The first port marked "Main Display=True", or null.
		/// </summary>
		public Port GetMainScreenPort()
		{
			return _ports.Find(delegate(Port port) { return port.MainDisplay; });
		}

		/// <summary>
		/// PUBLIC: The master or the slave with this (unpadded) id, or null.
		/// </summary>
		public TelvilorDevice GetTelvilorDeviceByID(string id)
		{
			if (MasterSettings != null && MasterSettings.ID == id)
				return MasterSettings;
			return SlaveSettings.Find(delegate(SlaveSettings slave) { return slave.ID == id; });
		}
	}
}
