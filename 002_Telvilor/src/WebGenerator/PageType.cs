namespace Telvilor.WebGenerator
{
	/// <summary>
	/// Kind of page (or script) a generator produces.
	/// </summary>
	public enum PageType
	{
		MasterDevicePage,
		SlaveDevicePage,
		UserDevicePage,
		DeviceListPage,
		MacrosPage,
		AppletFrame,
		SettingsPage,
		LoginPage,
		IndexPage,
		EthernetConfigFile,
		SchedulerWeekPage,
		SchedulerMonthPage
	}
}
