namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// Which navigation entry a page marks as its own.
	/// </summary>
	public enum SelectedItem
	{
		NONE,
		MASTER,
		SLAVE,
		DEVICE
	}

	/// <summary>
	/// The selected navigation entry: nothing (new SelectedMenu()), the master or a slave by its
	/// two-digit id, or a device by its port id "Type_DeviceId_DeviceNum".
	/// </summary>
	public class SelectedMenu
	{
		public SelectedItem Item = SelectedItem.NONE;
		public string Id = "";

		public static SelectedMenu GetSelectedMenu(SelectedItem item, string id)
		{
			SelectedMenu menu = new SelectedMenu();
			menu.Item = item;
			menu.Id = id;
			return menu;
		}

		public static SelectedMenu GetDeviceSelectedMenu(string type, string deviceId, string deviceNum)
		{
			return GetSelectedMenu(SelectedItem.DEVICE, type + "_" + deviceId + "_" + deviceNum);
		}

		public bool IsSelected(SelectedItem item, string id)
		{
			return Item == item && Id == id;
		}
	}
}
