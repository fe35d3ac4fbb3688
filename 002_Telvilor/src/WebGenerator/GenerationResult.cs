/*
 * Outcome of a generation step, as an error code, a description and a file name. A result counts
 * as successful only when its code is SUCCESS (0), and GetSuccessResult returns a new result of
 * that kind with empty strings.
 */
namespace Telvilor.WebGenerator
{
	public class GenerationResult
	{
		public const int SUCCESS							= 0;
		public const int TEMPLATE_NOT_FOUND					= 1;
		public const int RESOURCE_FILE_NOT_FOUND			= 2;
		public const int COULD_NOT_WRITE_FILE				= 3;
		public const int INPUT_INI_FILE_VALIDATION_FAILED	= 4;
		public const int OUTPUT_PATH_IS_INVALID				= 5;
		public const int DRIVER_FILE_NOT_FOUND				= 6;
		public const int CONFIGURATION_FILE_NOT_FOUND		= 7;
		public const int COULD_NOT_CREATE_OUTPUT_DIRECTORY	= 8;
		public const int TEMPLATE_PATH_NOT_FOUND			= 9;
		public const int UNKNOWN_ERROR						= 10;

		/// <summary>
		/// The generator's failures by cause, each one of the codes above (never SUCCESS).
		/// </summary>
		public static class Error
		{
			/// <summary>
			/// Each alias has the same number as its base constant, e.g. ReadTemplateFileFailed is
			/// 1; codes 2, 5, 6 and 9 have no alias here.
			/// </summary>
			public const int ReadTemplateFileFailed					= TEMPLATE_NOT_FOUND;
			public const int CopyResourseFilesToOutputFolderFailed	= COULD_NOT_WRITE_FILE;
			public const int ValidationFailed						= INPUT_INI_FILE_VALIDATION_FAILED;
			/// <summary>
			/// CorruptedIniFile shares code 7 with CONFIGURATION_FILE_NOT_FOUND, so a caller
			/// reading ErrorCode cannot tell the two apart.
			/// </summary>
			public const int CorruptedIniFile						= CONFIGURATION_FILE_NOT_FOUND;
			public const int CreateDestinationFolderFailed			= COULD_NOT_CREATE_OUTPUT_DIRECTORY;
			public const int UnknownError							= UNKNOWN_ERROR;
		}
		
		private int _errorCode;
		private string _description;
		private string _fileName;
		
		public GenerationResult (int errorCode, string description, string fileName)
		{
			_errorCode = errorCode;
			_description = description;
			_fileName = fileName;
		}
		
		public int ErrorCode
		{
			get{ return _errorCode; }
		}

		public string Description
		{
			get{ return _description; }
		}
		
		public string FileName
		{
			get{ return _fileName; }
		}
		
		public bool isSuccessful()
		{
			return _errorCode == SUCCESS;
		}
		
		public static GenerationResult GetSuccessResult()
		{
			return new GenerationResult(SUCCESS, "", "");
		}
	}
}
