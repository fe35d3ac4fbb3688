using System.Text.RegularExpressions;
using Telvilor.Internal.Configuration;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// PUBLIC: Base of the page generators. GetGenerator builds the generator for a page type.
	/// </summary>
	public abstract class PageGenerator
	{
		// Text keys such as Command.GENERAL_GROUP_NAME, "Strings_$OtherCommands$_".
		private static readonly Regex STRING_KEY = new Regex(@"Strings_\$(\w+)\$_");

		protected INIConfiguration Configuration;
		protected string ID;
		protected PageType PageType;
		protected bool Preview;

		protected abstract string GeneratePage();

		/// <summary>
		/// PUBLIC: Generates the page, then fills what every page may hold: %IS_PREVIEW% and the
		/// text keys, shown as their words ("Strings_$OtherCommands$_" gives "Other Commands"). An
		/// empty page is returned as it is.
		/// </summary>
		public string GenerateAndReplace()
		{
			string page = GeneratePage();
			if (page == null || page.Length == 0)
				return page;

			page = page.Replace(Constants.IS_PREVIEW, Preview ? "true" : "false");
			return STRING_KEY.Replace(page, delegate(Match m) { return Regex.Replace(m.Groups[1].Value, @"\B([A-Z])", " $1"); });
		}

		/// <summary>
		/// PUBLIC: The generator for a page type, set up with the configuration, the preview flag and
		/// the id of the device the page is for ("0" for pages without one).
		/// </summary>
		public static PageGenerator GetGenerator(PageType type, INIConfiguration configuration, string fileName, bool preview, string id)
		{
			PageGenerator generator;
			switch (type)
			{
				case PageType.MasterDevicePage:
				case PageType.SlaveDevicePage:
					generator = new TelvilorDevicePageGenerator();
					break;
				case PageType.UserDevicePage:
					generator = new UserDevicePageGenerator();
					break;
				case PageType.DeviceListPage:
					generator = new DeviceListPageGenerator();
					break;
				case PageType.MacrosPage:
					generator = new MacrosPageGenerator();
					break;
				case PageType.AppletFrame:
					generator = new AppletFramePageGenerator();
					break;
				case PageType.SettingsPage:
					generator = new SettingsPageGenerator();
					break;
				case PageType.LoginPage:
					generator = new LoginPageGenerator();
					break;
				case PageType.IndexPage:
					generator = new IndexPageGenerator();
					break;
				case PageType.EthernetConfigFile:
					generator = new EthernetConfigGenerator();
					break;
				case PageType.SchedulerWeekPage:
					generator = new SchedulerWeekPageGenerator();
					break;
				case PageType.SchedulerMonthPage:
				default:
					generator = new SchedulerMonthPageGenerator();
					break;
			}
			generator.Configuration = configuration;
			generator.PageType = type;
			generator.Preview = preview;
			generator.ID = id;
			return generator;
		}
	}
}
