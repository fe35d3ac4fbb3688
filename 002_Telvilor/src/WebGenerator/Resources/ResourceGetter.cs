using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace Telvilor.WebGenerator.Resources
{
	/// <summary>
	/// PUBLIC: Reads the templates, control templates and web files embedded in this assembly
	/// (Telvilor.csproj names them "&lt;RMType&gt;.&lt;file name&gt;").
	/// </summary>
	public static class ResourceGetter
	{
		public enum RMType
		{
			Templates,
			ControlTemplates,
			Resources
		}

		private static readonly Assembly ASSEMBLY = typeof(ResourceGetter).Assembly;

		/// <summary>
		/// PUBLIC: A template as text; throws GenerationException when there is none of that name.
		/// </summary>
		public static string GetString(RMType type, string name)
		{
			Stream stream = ASSEMBLY.GetManifestResourceStream(type + "." + name);
			if (stream == null)
				throw new GenerationException(GenerationResult.Error.ReadTemplateFileFailed, "Could not read template file '" + name + "'", name);
			using (StreamReader reader = new StreamReader(stream))
				return reader.ReadToEnd();
		}

		/// <summary>
		/// PUBLIC: A resource as bytes; throws GenerationException when there is none of that name.
		/// </summary>
		public static byte[] GetByteArray(RMType type, string name)
		{
			Stream stream = ASSEMBLY.GetManifestResourceStream(type + "." + name);
			if (stream == null)
				throw new GenerationException(GenerationResult.RESOURCE_FILE_NOT_FOUND, "Could not read resource file '" + name + "'", name);
			using (MemoryStream bytes = new MemoryStream())
			{
				stream.CopyTo(bytes);
				stream.Close();
				return bytes.ToArray();
			}
		}

		/// <summary>
		/// PUBLIC: File names of the web files copied to the output folder as they are.
		/// </summary>
		public static List<string> GetAllResourceNames()
		{
			string prefix = RMType.Resources + ".";
			List<string> names = new List<string>();
			foreach (string name in ASSEMBLY.GetManifestResourceNames())
			{
				if (name.StartsWith(prefix))
					names.Add(name.Substring(prefix.Length));
			}
			return names;
		}
	}
}
