/*
 * A label control with no attributes of its own: Validate needs only a non-blank Id before the
 * inherited size and size-and-position checks, and returns the first failing result or a new
 * success.
 */
namespace Telvilor.Internal.RCConfiguration.Controls
{
	public class Label : RCControl
	{
		public Label()
		{
		}

		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Id))
				return new Telvilor.WebGenerator.ValidationResult(false, "Wrong or empty Id value. " + GetControlDescription());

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
