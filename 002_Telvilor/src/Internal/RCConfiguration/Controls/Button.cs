/*
 * A remote-control button read from XML attributes, by default configurable, unlabeled,
 * RGB-disabled and in group 0. Validate returns the first failure in a fixed order: rule
 * conflicts, then Id, then the inherited size and size-and-position checks. So each call reports
 * only one problem.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	public class Button : RCControl
	{
		[XmlAttribute("HasLabel")]
		public bool HasLabel;
		[XmlAttribute("FixedLabel")]
		public string FixedLabel;
		[XmlAttribute("RGBEn")]
		public bool RGBEn;
		[XmlAttribute("Configurable")]
		public bool Configurable;
		[XmlAttribute("Group")]
		public int Group;

		public Button()
		{
			HasLabel = false;
			FixedLabel = null;
			RGBEn = false;
			Configurable = true;
			Group = 0;
		}

		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			// RGBEn is allowed only on buttons that are not configurable.
			if (RGBEn && Configurable)
				return new Telvilor.WebGenerator.ValidationResult(false, "RGBEn could not be TRUE when Configurable also TRUE. " + GetControlDescription());
			// Group 0 means ungrouped; since Configurable defaults to true, a grouped button must
			// set Configurable to false in its XML.
			if (Group > 0 && Configurable)
				return new Telvilor.WebGenerator.ValidationResult(false, "Group id could not be set when Configurable is TRUE. " + GetControlDescription());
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
