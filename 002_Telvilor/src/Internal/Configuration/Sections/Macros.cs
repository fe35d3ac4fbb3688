using System.Collections.Generic;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// The [Macros] section: one line per macro, "&lt;MacroType&gt;,&lt;UserDescription&gt;", in file order.
	/// </summary>
	public class Macros
	{
		public List<string> Names = new List<string>();

		/// <summary>
		/// Macro type, the part before the first comma ("ALL_ON,Everything on" gives "ALL_ON").
		/// </summary>
		public static string GetName(string fullName)
		{
			int pos = fullName.IndexOf(",");
			return pos < 0 ? fullName : fullName.Substring(0, pos);
		}

		/// <summary>
		/// User description, the part after the first comma. Without a comma the whole line.
		/// </summary>
		public static string GetUserName(string fullName)
		{
			int pos = fullName.IndexOf(",");
			return pos < 0 ? fullName : fullName.Substring(pos + 1);
		}
	}
}
