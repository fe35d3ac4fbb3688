/*
 * Builds the macros page from macro.htm. One macroButton.htm copy per macro name, in sorted order,
 * fills the macro-buttons placeholder. The with/without-macros blocks are shown or hidden
 * depending on whether any macros exist, and the navigation and header panels are filled in last.
 */
using System.Collections.Generic;

using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// Класс для генерации страницы макросов.
	/// </summary>
	public class MacrosPageGenerator : PageGenerator
	{
		private const string TEMPLATE_FILE_NAME = "macro.htm";
		private const string BUTTON_TEMPLATE_FILE_NAME = "macroButton.htm";

		protected override string GeneratePage()
		{
			string page = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
			string buttonTemplate = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, BUTTON_TEMPLATE_FILE_NAME);
			string buttons = "";

			if (Configuration.Macros == null || Configuration.Macros.Names == null || Configuration.Macros.Names.Count == 0)
				page = page.Replace(Constants.MACRO_BUTTONS, "");
			else
			{
				List<string> names = Configuration.Macros.Names;
				// Sorts Configuration.Macros.Names in place, so the configuration's own list keeps
				// this order afterwards.
				names.Sort();
				foreach (string macroName in names)
				{
                    // Each button takes both Macros.GetName and Macros.GetUserName of the same
                    // list entry.
                    string name = Telvilor.Internal.Configuration.Sections.Macros.GetName(macroName);
					string button = buttonTemplate.Replace(Constants.MACRO_NAME, name);

                    button = button.Replace(Constants.MACRO_USER_NAME, Telvilor.Internal.Configuration.Sections.Macros.GetUserName(macroName));

					// Buttons are separated by CRLF; with no macros the placeholder is replaced by
					// an empty string instead.
					buttons += button + "\r\n";
				}
				page = page.Replace(Constants.MACRO_BUTTONS, buttons);
			}

            if (Configuration.Macros == null || Configuration.Macros.Names == null || Configuration.Macros.Names.Count == 0)
            {
                page = page.Replace(Constants.WITH_MACROS, "display:none;"); 
                page = page.Replace(Constants.WITHOUT_MACROS, "display:block;"); 
            }
            else
            {
                page = page.Replace(Constants.WITH_MACROS, "display:block;");
                page = page.Replace(Constants.WITHOUT_MACROS, "display:none;");
            }

            page = NavigationPanelGenerator.GeneratePanel(page, Configuration, new SelectedMenu());
            page = HeaderPanelGenerator.GeneratePanel(page, Configuration);

			return page;
		}
	}
}
