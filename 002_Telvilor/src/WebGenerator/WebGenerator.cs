/*
 * Holds the placeholder strings that page generators substitute into templates, plus file and
 * string helpers. Generators call string.Replace with these constants, so each value must appear
 * in the template text exactly as written here. Utils writes generated pages and binary data to
 * disk, reporting failure as false instead of throwing, and splits paths on backslashes only.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace Telvilor.WebGenerator
{
	/// <summary>
	/// Константы, используемые при генерации страниц.
	/// </summary>
	public class Constants
	{
		/// <summary>
		/// Replace matches the whole %...% text literally and case-sensitively, spelling included,
		/// so changing a value here without changing every template that contains it leaves that
		/// placeholder unfilled in the output.
		/// </summary>
		public const string IP = "%IP%";
		public const string PORT = "%PORT%";
		public const string CONTROLS_INIT_FUNCTIONS = "%CONTROLS_INIT_FUNCTIONS%";
		public const string CONTROLS_FUNCTIONS = "%CONTROLS_FUNCTIONS%";
		public const string TABS = "%TABS%";
		public const string TAB_PAGE_ID = "%TAB_PAGE_ID%";          // id of tab page of device on main screen
		public const string TAB_HEADER = "%TAB_HEADER%";
		public const string DEVICE_ID = "%DEVICE_ID%";
		public const string DEVICE_NAME = "%DEVICE_NAME%";
		public const string DEVICE_MASTER = "%DEVICE_MASTER%";  // Id of master for current device
		public const string DEVICE_COLOR = "%DEVICE_COLOR%";
		public const string DEVICE_ROWS = "%DEVICE_ROWS%";
		public const string ROOM_NAME = "%ROOM_NAME%";
		public const string DEVICE_LINK = "%DEVICE_LINK%";
		public const string DISABLE = "%DISABLE%";  // Disable this device if its master not in default network
		public const string SLAVE_NAME = "%SLAVE_NAME%";
		public const string SLAVE_LINK = "%SLAVE_LINK%";
		public const string SLAVES = "%SLAVES%";
		public const string SERIAL_BUTTONS = "%SERIAL_BUTTONS%";
		public const string IR_BUTTONS = "%IR_BUTTONS%";
		public const string BUTTON_GROUP_NAME = "%BUTTON_GROUP_NAME%";
		public const string BUTTONS = "%BUTTONS%";
		public const string COMMAND_NAME = "%COMMAND_NAME%";
		public const string SERIAL_VISIBLE = "%SERIAL_VISIBLE%";
		public const string IR_VISIBLE = "%IR_VISIBLE%";
		public const string MACROSES = "%MACROSES%";
		public const string CONTROL_ID = "%CONTROL_ID%";
		public const string TEMPLATES_SCRIPTS = "%TEMPLATES_SCRIPTS%"; // Templates scripts for all uploaded devices (printer, WirelessPresenter, etc.)
		public const string TEMPLATES_INIT = "%TEMPLATES_INIT%";
		public const string IS_PREVIEW = "%IS_PREVIEW%";
		public const string STYLESHEET = "%STYLESHEET%";
		public const string NAV_DEVICE_LINK = "%NAV_DEVICE_LINK%";
		public const string NAV_DEVICE_NAME = "%NAV_DEVICE_NAME%";
		public const string NAV_DEVICE_ROWS = "%NAV_DEVICE_ROWS%";
		public const string MACRO_BUTTONS = "%MACRO_BUTTONS%";
		public const string MACRO_NAME = "%MACRO_NAME%";
		public const string MASTER_NAME = "%MASTER_NAME%";
		public const string NAVIGATION_PANEL = "%NAVIGATION_PANEL%";
		public const string MASTER_SELECTED = "%MASTER_SELECTED%";
		public const string DEVICE_SELECTED = "%DEVICE_SELECTED%";
		public const string SLAVE_SELECTED = "%SLAVE_SELECTED%";
		/// <summary>
		/// Not a complete placeholder: only text placed between this prefix and BUTTON_NAME_SUF, as
		/// "%BUTTON" + x + "_NAME%", forms one.
		/// </summary>
		public const string BUTTON_NAME_PREF = "%BUTTON";
		public const string BUTTON_NAME_SUF = "_NAME%";
		public const string COMMAND_PORT = "%COMMAND_PORT%";
		public const string SLAVE_ID = "%SLAVE_ID%";
		public const string SLAVES_COUNT = "%SLAVES_COUNT%";
		public const string MAINSCRREN_VISIBLE = "%MAINSCRREN_VISIBLE%";
		public const string DEVICE_LAMP_VISIBLE = "%DEVICE_LAMP_VISIBLE%";
		public const string DEVICE_LAMP_ID = "%DEVICE_LAMP_ID%";
		public const string DEVICE_POWER_ID = "%DEVICE_POWER_ID%";
		/// <summary>
		/// These two suffixes have no % delimiters, so they are not placeholders themselves.
		/// </summary>
		public const string POWER_ELEMENT_SUFFIX = "power";
		public const string LAMP_ELEMENT_SUFFIX = "lamp";
		public const string STATUSES_INITIALIATION = "%STATUSES_INITIALIATION%";
		public const string SWITCH_ON_COMMAND = "%SWITCH_ON_COMMAND%";
		public const string SWITCH_OFF_COMMAND = "%SWITCH_OFF_COMMAND%";
		public const string NAV_SLAVE_DEVICE_ROWS = "%NAV_SLAVE_DEVICE_ROWS%";
		public const string LOGO_URL = "%LOGO_URL%";
		public const string LOGO_NAME = "%LOGO_NAME%";
		public const string LOGO_SUB_VISIBLE = "%LOGO_SUB_VISIBLE%";
		public const string RC_CONTROLS = "%RC_CONTROLS%";
		public const string RC_CONTROL_ID = "%RC_CONTROL_ID%";
		public const string RC_CONTROL_LEFT = "%RC_CONTROL_LEFT%";
		public const string RC_CONTROL_TOP = "%RC_CONTROL_TOP%";
		public const string RC_CONTROL_WIDTH = "%RC_CONTROL_WIDTH%";
		public const string RC_CONTROL_HEIGHT = "%RC_CONTROL_HEIGHT%";
		public const string RC_LABEL_LEFT = "%RC_LABEL_LEFT%";
		public const string RC_LABEL_TOP = "%RC_LABEL_TOP%";
		public const string RC_LABEL_WIDTH = "%RC_LABEL_WIDTH%";
		public const string RC_CONTROL_VALUE = "%RC_CONTROL_VALUE%";
		public const string FRAME_CONTROLS = "%FRAME_CONTROLS%";
		public const string RC_CONTROL_LABEL = "%RC_CONTROL_LABEL%";
		public const string RC_CONTROL_TYPE = "%RC_CONTROL_TYPE%";
		public const string RC_CONTROL_DISABLED_COLOR = "%RC_CONTROL_DISABLED_COLOR%";
		public const string RC_CONTROL_ENABLED_COLOR = "%RC_CONTROL_ENABLED_COLOR%";
		public const string RC_CONTROL_COLOR = "%RC_CONTROL_COLOR%";
		public const string RC_CONTROL_FONT = "%RC_CONTROL_FONT%";
		public const string RC_CONTROL_FILENAME = "%RC_CONTROL_FILENAME%";
		public const string RC_CONTROL_LEDS_COUNT = "%RC_CONTROL_LEDS_COUNT%";
		public const string RC_CONTROL_TOTAL_HEIGHT = "%RC_CONTROL_TOTAL_HEIGHT%";
		public const string RC_CONTROL_NUM = "%RC_CONTROL_NUM%";
		public const string RC_CONTROL_BORDER = "%RC_CONTROL_BORDER%";
		public const string RC_CONTROL_ROUND_ANGELS_VISIBILITY = "%RC_CONTROL_ROUND_ANGELS_VISIBILITY%";
		public const string RC_CONTROL_BUTTONS_COUNT = "%RC_CONTROL_BUTTONS_COUNT%";
		public const string RC_BUTTON_GROUPS_COUNT = "%RC_BUTTON_GROUPS_COUNT%";
		public const string SLAVE_SETTINGS_INIT_SCRIPTS = "%SLAVE_SETTINGS_INIT_SCRIPTS%";
		public const string MACRO_USER_NAME = "%MACRO_USER_NAME%";
		public const string USER_COMMAND_NAME = "%USER_COMMAND_NAME%";
		public const string RC_CONTROL_MIN_VAL = "%RC_CONTROL_MIN_VAL%";
		public const string RC_CONTROL_MAX_VAL = "%RC_CONTROL_MAX_VAL%";
		public const string RC_COMMAND_NAME = "%RC_COMMAND_NAME%";
		public const string RC_PARENT_ID = "%RC_PARENT_ID%";
		public const string RC_PARENT_TYPE = "%RC_PARENT_TYPE%";
		public const string MONDAY_FIRST = "%MONDAY_FIRST%";
		public const string RC_CLICK_FUNC = "%RC_CLICK_FUNC%";
		public const string RC_LABEL_STYLE = "%RC_LABEL_STYLE%";
		public const string RC_SLIDERS_COUNT = "%RC_SLIDERS_COUNT%";
		public const string MACRO_NAMES = "%MACRO_NAMES%";
		public const string FOOTER_VISIBLE = "%FOOTER_VISIBLE%";
		public const string RC_TEXT_STYLE = "%RC_TEXT_STYLE%";
		public const string WITH_MACROS = "%WITH_MACROS%";
		public const string WITHOUT_MACROS = "%WITHOUT_MACROS%";
		public const string POWER_CURSOR = "%POWER_CURSOR%";
	}

	/// <summary>
	/// Утилиты.
	/// </summary>
	public class Utils
	{
		/// <summary>
		/// Writes page to fileName, creating or overwriting it with StreamWriter's default UTF-8
		/// encoding; any exception is swallowed and reported as false.
		/// </summary>
		public static bool WriteTextFile(string page, string fileName)
		{
			bool ret = true;
			TextWriter txtWriter = null;
			try
			{
				txtWriter = new StreamWriter(fileName);
				txtWriter.Write(page);
			}
			catch
			{
				ret = false;
			}
			finally
			{
				// Closing in finally releases the file handle even after a failed Write; if the
				// constructor threw, the writer is still null and nothing is closed.
				if (txtWriter != null)
					txtWriter.Close();
			}
			return ret;
		}

		/// <summary>
		/// Writes the whole array to fileName, truncating an existing file through FileMode.Create.
		/// Failures, including a null array, return false, and by then the file may already exist
		/// empty.
		/// </summary>
		public static bool WriteBinaryFile(byte[] b_arr, string fileName)
		{
			bool ret = true;
			BinaryWriter binWriter = null;

			try
			{
				binWriter = new BinaryWriter(File.Open(fileName, FileMode.Create));
				binWriter.Write(b_arr, 0, b_arr.Length);
			}
			catch
			{
				ret = false;
			}
			finally
			{
				if (binWriter != null)
					binWriter.Close();
			}
			return ret;
		}

		/// <summary>
		/// Appends a backslash unless the path is null, one character or shorter, or already ends
		/// with one: "C:\out" becomes "C:\out\", while "" and "C" come back unchanged.
		/// </summary>
		public static string GetPathWithSlash(string path)
		{
			if (path != null && path.Length > 1 && path.Substring(path.Length-1, 1) != @"\")
				path += @"\";
			return path;
		}

		/// <summary>
		/// Returns the text after the last backslash: "C:\a\b.txt" gives "b.txt". With no
		/// backslash, LastIndexOf returns -1, the increment makes it 0 and the whole name is
		/// returned. Forward slashes are not treated as separators.
		/// </summary>
		public static string GetShortFileName(string fileName)
		{
			string ret = fileName;
			int slashPos = ret.LastIndexOf(@"\");
			slashPos ++;
			ret = ret.Substring(slashPos, ret.Length - slashPos);
			return ret;
		}

		/// <summary>
		/// Cuts fileName at its last dot, so "a.tar.gz" gives "a.tar". fileName must contain a dot,
		/// because without one LastIndexOf returns -1 and Substring(0, -1) throws.
		/// </summary>
		public static string GetFileNameWithoutExtension(string fileName)
		{
			string ret = fileName;
			int dotPos = ret.LastIndexOf(".");
			ret = ret.Substring(0, dotPos);
			return ret;
		}

		/// <summary>
		/// Returns the text after the last dot: "a.tar.gz" gives "gz" and "name." gives an empty
		/// string. A name with no dot gives the whole name, since dotPos -1 makes the substring
		/// start at 0.
		/// </summary>
		public static string GetExtension(string fileName)
		{
			string ret = fileName;
			int dotPos = ret.LastIndexOf(".");
			ret = ret.Substring(dotPos + 1, ret.Length - dotPos - 1);
			return ret;
		}

		/// <summary>
		/// True for null and for a string made only of space characters, such as "" or "   "; any
		/// other non-null value, including a string of tabs, gives false.
		/// </summary>
		public static bool IsNullOrEmpty(object value)
		{
			bool ret = true;
			if (value != null)
			{
				ret = false;
				if (value.GetType() == typeof(System.String))
				{
					String temp = (String)value;
					// Only the space character U+0020 is removed, so tabs and line breaks count as
					// content.
					temp = temp.Replace(" ", "");
					if (temp.Length > 0)
						ret = false;
					else
						ret = true;
				}
			}
			return ret;
		}
	}


}
