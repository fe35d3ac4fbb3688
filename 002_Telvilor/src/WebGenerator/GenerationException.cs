/*
 * Exception that carries a GenerationResult, either given directly or built from a code,
 * description and file name; because the parameterless constructor is private, every public
 * constructor sets one.
 */
using System;

namespace Telvilor.WebGenerator
{
	public class GenerationException : Exception
	{
		private GenerationResult _errorResult;
		
		public GenerationResult ErrorResult
		{
			get{ return _errorResult; }
		}
		
		private GenerationException()
		{}
		
		public GenerationException(GenerationResult errorResult)
		{
			_errorResult = errorResult;
		}
		
		public GenerationException(int errorCode, string description, string fileName)
		{
			_errorResult = new GenerationResult(errorCode, description, fileName);
		}
	}
}
