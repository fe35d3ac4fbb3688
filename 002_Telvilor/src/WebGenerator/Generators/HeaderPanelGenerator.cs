/*
 * Fills the header and footer placeholders of a page. With a logo file configured, the logo
 * becomes "logo." plus that file's extension, the sub-logo is hidden, the footer is shown and the
 * link is the configured URL or the default. Otherwise the default logo and link are used, the
 * sub-logo is shown and the footer is hidden.
 */
using System;

namespace Telvilor.WebGenerator.Generators
{
	public class HeaderPanelGenerator
	{
		private const string DEFAULT_LOGO = "sprites.gif";
		private const string DEFAULT_URL = "http://www.avvendor.example";

		public static string GeneratePanel(string html, Internal.Configuration.INIConfiguration configuration)
		{
			string ret = html;
			if (configuration.WebPageSettings != null &&
				configuration.WebPageSettings.LogoFile != null && configuration.WebPageSettings.LogoFile.Length > 0)
			{
				// E.g. "brand.png" gives "logo.png"; a name with no dot yields the whole name as
				// its extension.
				string logoExt = Utils.GetExtension(configuration.WebPageSettings.LogoFile);
				ret = ret.Replace(Constants.LOGO_NAME, @"logo." + logoExt);
				ret = ret.Replace(Constants.LOGO_SUB_VISIBLE, "display:none;");
				if (configuration.WebPageSettings.LogoUrl != null && configuration.WebPageSettings.LogoUrl.Length > 0)
					ret = ret.Replace(Constants.LOGO_URL, configuration.WebPageSettings.LogoUrl);
				else
					ret = ret.Replace(Constants.LOGO_URL, DEFAULT_URL);
				ret = ret.Replace(Constants.FOOTER_VISIBLE, "display:block;");
			}
			else
			{
				ret = ret.Replace(Constants.LOGO_URL, DEFAULT_URL);
				ret = ret.Replace(Constants.LOGO_NAME, DEFAULT_LOGO);
				ret = ret.Replace(Constants.LOGO_SUB_VISIBLE, "display:block;");
				ret = ret.Replace(Constants.FOOTER_VISIBLE, "display:none;");
			}
			
			return ret;
		}
	}
}
