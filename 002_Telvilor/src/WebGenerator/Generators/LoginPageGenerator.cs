/*
 * Loads the login.htm template and fills only its header placeholders through
 * HeaderPanelGenerator, which dereferences Configuration, so Configuration must be set before
 * GeneratePage runs.
 */
using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// Класс для генерации страницы логина.
	/// </summary>
	public class LoginPageGenerator : PageGenerator
	{
		private const string TEMPLATE_FILE_NAME = "login.htm";

		protected override string GeneratePage()
		{
			string page = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);

            page = HeaderPanelGenerator.GeneratePanel(page, Configuration);

			return page;
		}
	}
}
