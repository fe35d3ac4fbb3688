using System.Collections;
namespace Telvilor.Internal.Configuration
{
	/// <summary>
	/// Base class for all sections in ini file.
	/// </summary>
	public class Section
	{
		/// <summary>
		/// KeyPairs is a Hashtable, so reading a missing key returns null rather than throwing.
		/// </summary>
		public string Name;
		public Hashtable KeyPairs = new Hashtable();

		public Section()
		{
		}
	}
}
