using System;

namespace Telvilor.Internal.Configuration.Sections
{
	/// <summary>
	/// The [Working_Directory_Folder] section: Path is the folder the pages are written to.
	/// </summary>
	public class WorkingDirectoryFolder
	{
		public string Path;

		public WorkingDirectoryFolder(Section section)
		{
			Path = Convert.ToString(section.KeyPairs["Path"]);
		}
	}
}
