/*
 * An image control whose filePath attribute must be non-blank and name an existing file when
 * Validate runs; File.Exists resolves a relative path against the current directory. Size checks
 * follow, and the first failure is returned.
 */
using System.IO;
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	public class Image : RCControl
	{
		[XmlAttribute("filePath")]
		public string FilePath;

		public Image()
		{
		}

		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			if ( Telvilor.WebGenerator.Utils.IsNullOrEmpty(FilePath) || !File.Exists(FilePath))
				return new Telvilor.WebGenerator.ValidationResult(false, "Image file path is empty or incorrect. " + GetControlDescription());

			Telvilor.WebGenerator.ValidationResult sizeValidationResult = CheckSize();
			if (!sizeValidationResult.IsSuccessfull)
				return sizeValidationResult;

			sizeValidationResult = CheckSizeAndPosition();
			if (!sizeValidationResult.IsSuccessfull)
				return sizeValidationResult;

			return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
		}
	}
}
