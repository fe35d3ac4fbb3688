/*
 * Builds the navigation panel from two embedded templates and substitutes it into a page. One row
 * per slave and one per mapped port is built from the row template, then the panel's own
 * placeholders are filled. The caller's SelectedMenu decides which entry gets the "selected"
 * style. The master entry is marked whenever the menu item is MASTER, whatever its id.
 */
using System.Net;
using Telvilor.Internal.Configuration;
using Telvilor.Internal.Configuration.Sections;
using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// Fills %NAVIGATION_PANEL%: the header, links to the master, each slave (slave&lt;ID&gt;.htm),
	/// each device (device_&lt;Type&gt;_&lt;Id&gt;_&lt;Num&gt;.htm) and the fixed pages, with the
	/// selected entry marked.
	/// </summary>
	public static class NavigationPanelGenerator
	{
		private const string TEMPLATE_FILE_NAME = "navigationPanel.htm";
		private const string ROW_TEMPLATE_FILE_NAME = "navigationRow.htm";
		private const string SELECTED_STYLE = "selected";

		public static string GeneratePanel(string html, INIConfiguration configuration, SelectedMenu menu)
		{
			string panel = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
			string row = ResourceGetter.GetString(ResourceGetter.RMType.Templates, ROW_TEMPLATE_FILE_NAME);

			string slaveRows = "";
			foreach (SlaveSettings slave in configuration.SlaveSettings)
			{
				// Page names use the id as stored, the selection the two-digit id.
				string id = slave.ID.Length == 1 ? "0" + slave.ID : slave.ID;
				// For example, slave id "2" links to slave2.htm but is selected only by a menu
				// whose Id is "02".
				slaveRows += GetRow(row, "slave" + slave.ID + ".htm", slave.Name, menu.IsSelected(SelectedItem.SLAVE, id));
			}

			string deviceRows = "";
			foreach (Port port in configuration.GetAllConnectedDevices())
			{
				// A port without a driver name is labelled with its port id, which is also the
				// middle of its page name, e.g. device_IR_77_1.htm.
				string name = Utils.IsNullOrEmpty(port.DriverName) ? port.GetPortId() : port.DriverName;
				deviceRows += GetRow(row, "device_" + port.GetPortId() + ".htm", name, menu.IsSelected(SelectedItem.DEVICE, port.GetPortId()));
			}

			panel = panel.Replace(Constants.MASTER_SELECTED, menu.Item == SelectedItem.MASTER ? SELECTED_STYLE : "");
			// Needs MasterSettings, which Validate requires. Names are HTML-encoded before they go
			// into the page.
			panel = panel.Replace(Constants.MASTER_NAME, WebUtility.HtmlEncode(configuration.MasterSettings.Name));
			panel = panel.Replace(Constants.NAV_SLAVE_DEVICE_ROWS, slaveRows);
			panel = panel.Replace(Constants.NAV_DEVICE_ROWS, deviceRows);
			// WebPageSettings may be null here, and the room name is then left empty.
			panel = panel.Replace(Constants.ROOM_NAME, configuration.WebPageSettings == null ? "" : WebUtility.HtmlEncode(configuration.WebPageSettings.RoomName));

			return html.Replace(Constants.NAVIGATION_PANEL, panel);
		}

		private static string GetRow(string row, string link, string name, bool selected)
		{
			row = row.Replace(Constants.DEVICE_SELECTED, selected ? SELECTED_STYLE : "");
			row = row.Replace(Constants.NAV_DEVICE_LINK, link);
			return row.Replace(Constants.NAV_DEVICE_NAME, WebUtility.HtmlEncode(name));
		}
	}
}
