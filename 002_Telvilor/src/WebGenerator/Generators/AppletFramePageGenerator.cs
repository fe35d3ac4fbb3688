using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// The frame page that shows the master page inside the navigation; the preview entry page.
	/// </summary>
	public class AppletFramePageGenerator : PageGenerator
	{
		private const string TEMPLATE_FILE_NAME = "appletFrame.htm";

		protected override string GeneratePage()
		{
			string page = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
			page = NavigationPanelGenerator.GeneratePanel(page, Configuration, SelectedMenu.GetSelectedMenu(SelectedItem.MASTER, Configuration.MasterSettings.ID));
			return HeaderPanelGenerator.GeneratePanel(page, Configuration);
		}
	}
}
