using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
	/// <summary>
	/// The start page: it opens the login page, or the frame page in a preview build (%IS_PREVIEW%).
	/// </summary>
	public class IndexPageGenerator : PageGenerator
	{
		private const string TEMPLATE_FILE_NAME = "index.htm";

		protected override string GeneratePage()
		{
			return ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
		}
	}
}
