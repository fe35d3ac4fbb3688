using System.Collections;
using System.Collections.Generic;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// Base of the master and slave sections: id, model name, RC layout file and button labels.
	/// </summary>
	public abstract class TelvilorDevice
	{
		private const string BUTTON_LABEL_KEY = "Button Label";

		protected string _id;
		protected string _name;
		protected List<Port> _ports;
		protected string _configurationFilePath;

		/// <summary>
		/// Labels keyed by the 1-based button number, "Button Label3=Play" gives ["3"] = "Play". A
		/// Hashtable, so a button without a stored label reads null and keeps its fixed label.
		/// </summary>
		public Hashtable ButtonLabels = new Hashtable();

		public string ID
		{
			get{ return _id; }
		}

		public string Name
		{
			get{ return _name; }
		}

		public string ConfigurationFilePath
		{
			get{ return _configurationFilePath; }
		}

		protected TelvilorDevice(Section section)
		{
			if (section == null)
				return;

			foreach (DictionaryEntry pair in section.KeyPairs)
			{
				string key = (string)pair.Key;
				string value = (string)pair.Value;
				// Empty labels are not stored, so the layout's fixed label is shown instead.
				if (key.StartsWith(BUTTON_LABEL_KEY) && value != null && value.Length > 0)
					ButtonLabels[key.Substring(BUTTON_LABEL_KEY.Length).Trim()] = value;
			}
		}
	}
}
