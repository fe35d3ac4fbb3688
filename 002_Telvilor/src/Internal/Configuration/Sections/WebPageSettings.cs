/*
 * Holds the logo file, logo link, first day of the week and room name read from the
 * [Web_Page_Settings] section.
 */
using System;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// The [Web_Page_Settings] section.
	/// </summary>
	public class WebPageSettings
	{
		public string LogoFile;
		public string LogoUrl;
		public string FirstDayOfWeek;
		public string RoomName;

		public WebPageSettings(Section section)
		{
			// Only these four keys are read, and any other key in the section is ignored.
			LogoFile = Convert.ToString(section.KeyPairs["LogoFileName"]);
			LogoUrl = Convert.ToString(section.KeyPairs["LogoURL"]);
			FirstDayOfWeek = Convert.ToString(section.KeyPairs["FirstDayOfWeek"]);
			RoomName = Convert.ToString(section.KeyPairs["RoomName"]);
		}
	}
}
