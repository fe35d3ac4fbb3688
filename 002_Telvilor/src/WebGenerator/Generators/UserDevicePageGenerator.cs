/*
 * Builds one device page for the Port field, which must be set first. The port's commands are
 * grouped by their Group value, and each group becomes a copy of the group template holding one
 * button per command. The groups fill either the IR or the serial buttons placeholder, depending
 * on Port.IsIRPort, and the other section's visibility placeholder is set to hidden. Navigation,
 * with this device selected, and the header are applied last.
 */
using System.Collections.Generic;
using System.Text;

using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// Класс для генерации страниц устройств.
	/// </summary>
	public class UserDevicePageGenerator : PageGenerator
	{
		private const string TEMPLATE_FILE_NAME = "endUserDevice.htm";
		private const string BUTTON_TEMPLATE_FILE_NAME = "button.htm";
		private const string BUTTON_GROUP_TEMPLATE_FILE_NAME = "buttonGroup.htm";

		public Port Port;

		protected override string GeneratePage()
		{
			string page = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
            string buttonTemplate = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, BUTTON_TEMPLATE_FILE_NAME);
            // The group template is read from Templates, not from ControlTemplates as the button
            // template is.
            string buttonGroupTemplate = ResourceGetter.GetString(ResourceGetter.RMType.Templates, BUTTON_GROUP_TEMPLATE_FILE_NAME);
			string commands = "";

			Dictionary<string, List<Command>> serialCommandsMap = new Dictionary<string, List<Command>>();
			Dictionary<string, List<Command>> irCommandsMap = new Dictionary<string, List<Command>>();
			List<Command> commandList = Port.Commands;

			// With no command list, the result is a page with no buttons, not a template with
			// placeholders left in it.
			if (commandList == null)
				commandList = new List<Command>();
			
			// The same Port.IsIRPort check also chooses the section below, so only the map
			// matching that result is read.
			foreach (Command command in commandList)
			{
				if (Port.IsIRPort())
					irCommandsMap = AddToGroup(irCommandsMap, command);
				else
					serialCommandsMap = AddToGroup(serialCommandsMap, command);
			}

			// Written into every button, e.g. Type "T", DeviceId "5" and DeviceNum 1 give "T:5:1".
			string commandPort = Port.Type + ":" + Port.DeviceId + ":" + Port.DeviceNum;

			if (Port.IsIRPort())
			{
				foreach (string groupName in irCommandsMap.Keys)
				{
					string template = buttonGroupTemplate.Replace(Constants.BUTTON_GROUP_NAME, groupName);
					string groupButtons = "";
					// Buttons within a group keep the order of the port's command list; groups
					// follow the dictionary's enumeration order.
					foreach (Command command in irCommandsMap[groupName])
					{
						string button = buttonTemplate.Replace(Constants.COMMAND_NAME, command.Name);
						button = button.Replace(Constants.USER_COMMAND_NAME, command.UserName);
						button = button.Replace(Constants.COMMAND_PORT, commandPort);
						groupButtons += button;
					}
					template = template.Replace(Constants.BUTTONS, groupButtons);
					commands += template;
				}
				page = page.Replace(Constants.IR_BUTTONS, commands);
				page = page.Replace(Constants.SERIAL_VISIBLE, @"display:none;");
                page = page.Replace(Constants.IR_VISIBLE, @"");

			}
			else
			{
				foreach (string groupName in serialCommandsMap.Keys)
				{
					string template = buttonGroupTemplate.Replace(Constants.BUTTON_GROUP_NAME, groupName);
					string groupButtons = "";
					foreach (Command command in serialCommandsMap[groupName])
					{
						string button = buttonTemplate.Replace(Constants.COMMAND_NAME, command.Name);
						button = button.Replace(Constants.USER_COMMAND_NAME, command.UserName);
						button = button.Replace(Constants.COMMAND_PORT, commandPort);
						groupButtons += button;
					}
					template = template.Replace(Constants.BUTTONS, groupButtons);
					commands += template;
				}
				page = page.Replace(Constants.SERIAL_BUTTONS, commands);
				page = page.Replace(Constants.IR_VISIBLE, @"display:none;");
                page = page.Replace(Constants.SERIAL_VISIBLE, @"");
			}

            page = NavigationPanelGenerator.GeneratePanel(page, Configuration,
                SelectedMenu.GetDeviceSelectedMenu(Port.Type, Port.DeviceId, Port.DeviceNum));
			page = HeaderPanelGenerator.GeneratePanel(page, Configuration);

			return page;
		}

		/// <summary>
		/// Adds command to the list for its Group, creating that list the first time a group is
		/// seen, and returns the same map; a null command is skipped. E.g. commands in groups A, B,
		/// A give {A: [first, third], B: [second]}.
		/// </summary>
		private Dictionary<string, List<Command>> AddToGroup(Dictionary<string, List<Command>> map, Command command)
		{
			if (command == null)
				return map;
			
			bool neededGroupExists = false;
			// Group names are compared with string ==, which is case-sensitive and ordinal.
			foreach (string groupName in map.Keys)
			{
				if (groupName == command.Group)
				{
					neededGroupExists = true;
					break;
				}
			}

			if (neededGroupExists)
			{
				List<Command> list = map[command.Group];
				list.Add(command);
			}
			else
			{
				List<Command> list = new List<Command>();
				list.Add(command);
				map.Add(command.Group, list);
			}
			
			return map;
		}
	}
}
