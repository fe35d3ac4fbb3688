/*
 * Pass/fail flag with a message, both public and writable; GetSuccefullResult builds a new passing
 * result with an empty description on each call.
 */
namespace Telvilor.WebGenerator
{
	public class ValidationResult
	{
		public bool IsSuccessfull;
		public string Description;
		
		public ValidationResult(bool isSuccessfull, string description)
		{
			IsSuccessfull = isSuccessfull;
			Description = description;
		}

		public static ValidationResult GetSuccefullResult()
		{
			return new ValidationResult(true, "");
		}
	}
}
