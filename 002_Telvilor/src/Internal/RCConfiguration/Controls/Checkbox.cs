/*
 * Describes a check box read from an RC layout file and checks it before pages are built.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	/// <summary>
	/// A check box that sends its Function command; Name is its label.
	/// </summary>
	public class Checkbox : RCControl
	{
		[XmlAttribute("Name")]
		public string Name;
		[XmlAttribute("Function")]
		public string Function;

		public Checkbox()
		{
			Name = null;
			Function = null;
		}

		/// <summary>
		/// Checks run in a fixed order and the first failure is returned: Name, Function, Id, then
		/// size, then position and fit; each message ends with GetControlDescription.
		/// </summary>
		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Name))
				return new Telvilor.WebGenerator.ValidationResult(false, "Empty Name attribute. " + GetControlDescription());
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Function))
				return new Telvilor.WebGenerator.ValidationResult(false, "Empty Function attribute. " + GetControlDescription());
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Id))
				return new Telvilor.WebGenerator.ValidationResult(false, "Wrong or empty Id value. " + GetControlDescription());

			Telvilor.WebGenerator.ValidationResult sizeValidationResult = CheckSize();
			if (!sizeValidationResult.IsSuccessfull)
				return sizeValidationResult;

			// The fit check needs ParentPanel, which only DeviceXml.GetAllControls sets, so a
			// check box reached another way is not checked against a panel.
			sizeValidationResult = CheckSizeAndPosition();
			if (!sizeValidationResult.IsSuccessfull)
				return sizeValidationResult;

			return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
		}
	}
}
