/*
 * A slider control whose name, function, type and value range come from XML attributes. Validate
 * requires a non-blank Name, Function and Id, in that order, then runs the inherited size checks.
 * Type, MinVal and MaxVal are not checked.
 */
using System;
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	public class Slider : RCControl
	{
		[XmlAttribute("Name")]
		public string Name;
		[XmlAttribute("Function")]
		public string Function;
		[XmlAttribute("Type")]
		public string Type;
		[XmlAttribute("MinVal")]
		public int MinVal;
		[XmlAttribute("MaxVal")]
		public int MaxVal;
		
		public Slider()
		{
			Name = null;
			Function = null;
			Type = null;
			MinVal = 0;
			MaxVal = 0;
		}

		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			// Each check returns at once, so a slider missing both Name and Function reports only
			// the Name error.
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Name))
				return new Telvilor.WebGenerator.ValidationResult(false, "Empty Name attribute. " + GetControlDescription());
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Function))
				return new Telvilor.WebGenerator.ValidationResult(false, "Empty Function attribute. " + GetControlDescription());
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
