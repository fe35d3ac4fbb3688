/*
 * Builds the device list page from a page template and a per-device row template. Each connected
 * port with a non-empty driver name, other than the main screen port, gets a filled copy of the
 * row template appended to the body. The main screen port instead fills placeholders in the page
 * template itself. GetDeviceHtml also appends JavaScript status calls to a shared string, which
 * fills the page's initialization placeholder before the navigation and header panels are applied.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;

namespace Telvilor.WebGenerator.Generators {
	/// <summary>
	/// PUBLIC: This class serves as a generator for Device List page
	/// </summary>
	public class DeviceListPageGenerator : PageGenerator {
		#region Private constants

		/// <summary>
		/// The row style depends on the row number: an even num gets ODD_STYLE. The main device
		/// (num 0) gets "odd", the first listed row (num 1) gets "even", the next gets "odd", and
		/// so on.
		/// </summary>
		private const string ODD_STYLE = "odd";
		private const string EVEN_STYLE = "even";

        private const string POWER_STATUS_FUNC = "getPowerStatus";
        private const string MAX_LAMP_LIFE_FUNC = "getMaxLampLife";

        private const string TEMPLATE_FILE_NAME = "deviceList.htm";
        private const string USER_DEVICE_TEMPLATE_FILE_NAME = "endUserDeviceRow.htm";

		#endregion

		protected override string GeneratePage() {
			string html = "";
			string body = "";

            string deviceHtml = ResourceGetter.GetString(ResourceGetter.RMType.Templates, USER_DEVICE_TEMPLATE_FILE_NAME);
			html += ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);

            string functions = "";

            Port mainDevice = Configuration.GetMainScreenPort();
            // Numbering starts at 1 because 0 is passed for the main device, and it only advances
            // for ports that are actually rendered, so the colors keep alternating with no gaps.
            int j = 1;
            foreach(Port port in Configuration.GetAllConnectedDevices()) {
                // Port.Equals compares port ids case-insensitively. When mainDevice is null,
                // Equals returns false, so every port with a driver name is listed.
                if(port != null && port.DriverName != null && port.DriverName.Length != 0 && !port.Equals(mainDevice)) {
					// Replace returns new strings and never alters deviceHtml, so the row template
					// stays unfilled for the next port.
					string portHtml = deviceHtml.Clone().ToString();
                    portHtml = GetDeviceHtml(portHtml, port, j, ref functions);
					body += portHtml;
					j++;
                }
            }

            // With no main screen port, the main screen block is hidden through an inline style.
            if(mainDevice != null) {
                html = GetDeviceHtml(html, mainDevice, 0, ref functions);
                html = html.Replace("%MAINSCRREN_VISIBLE%", "");
            } else {
                html = html.Replace("%MAINSCRREN_VISIBLE%", "display:none");
            }

			// This replacement must come after both the row loop and the main-device fill, because
			// each of them appends to functions.
			html = html.Replace("%STATUSES_INITIALIATION%", functions);

            html = html.Replace("%DEVICE_ROWS%", body);
            html = NavigationPanelGenerator.GeneratePanel(html,this.Configuration, new SelectedMenu());
			html = HeaderPanelGenerator.GeneratePanel(html, this.Configuration);
            return html;
        }

        /// <summary>
        /// Replaces the row placeholders for one port and appends that port's status-polling calls
        /// to functions, which is passed by reference so that all ports add to one script.
        /// </summary>
        private string GetDeviceHtml(string html, Port port, int num, ref string functions) {

            string portHtml = html;
			string name = port.DriverName;
			string id = port.GetPortId();
            bool power = port.IsPowerQuery;
            bool lamp = port.IsLampQuery;

			portHtml = portHtml.Replace("%DEVICE_NAME%", name);
			portHtml = portHtml.Replace("%DEVICE_COLOR%", (num % 2 == 0) ? ODD_STYLE : EVEN_STYLE);
			// The link uses the underscore form of the port id, the same form WebAccessGenerator
			// uses to name device pages. For example, type "COM", id "A1" and number "0" give
			// "device_COM_A1_0.htm".
			portHtml = portHtml.Replace("%DEVICE_LINK%", "device_" + port.GetPortId() + ".htm");

			portHtml = portHtml.Replace("%DEVICE_LAMP_ID%", id + Constants.LAMP_ELEMENT_SUFFIX);
			portHtml = portHtml.Replace("%DEVICE_POWER_ID%", id + Constants.POWER_ELEMENT_SUFFIX);

            portHtml = portHtml.Replace("%DEVICE_LAMP_VISIBLE%", lamp ? "" : "display:none");

            // On/off commands and a pointer cursor are only filled in for non-IR ports with
            // IsPowerQuery set. Port.SetDevice clears that flag when either command is missing or
            // contains "N/A". In every other case the placeholders are emptied.
            if(port.IsPowerQuery && !port.IsIRPort()) {
                portHtml = portHtml.Replace("%COMMAND_PORT%", id);
                portHtml = portHtml.Replace("%SWITCH_ON_COMMAND%", port.OnCommand);
                portHtml = portHtml.Replace("%SWITCH_OFF_COMMAND%", port.OffCommand);
				portHtml = portHtml.Replace("%POWER_CURSOR%", "cursor:pointer;");
            } else {
                portHtml = portHtml.Replace("%COMMAND_PORT%", "");
                portHtml = portHtml.Replace("%SWITCH_ON_COMMAND%", "");
                portHtml = portHtml.Replace("%SWITCH_OFF_COMMAND%", "");
				portHtml = portHtml.Replace("%POWER_CURSOR%", "cursor:default;");

			}
			// The script calls use the colon-separated id. For example, "COM:A1:0" with both
			// queries enabled appends "getMaxLampLife('COM:A1:0');getPowerStatus('COM:A1:0');",
			// with the lamp call first. IR ports add no calls.
			string portId = port.GetPortId(":");
            if(lamp && !port.IsIRPort()) {
                functions += MAX_LAMP_LIFE_FUNC + "('" + portId + "');";
            }
            if(power && !port.IsIRPort()) {
                functions += POWER_STATUS_FUNC + "('" + portId + "');";
            }

			return portHtml;
        }
	}
}
