/*
 * A knob control with a name and a value range. GetLeds gathers the LEDs attached to it across all
 * panels, and Validate requires a non-blank Name and Id before the inherited size checks,
 * returning the first failure.
 */
using System;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	public class Knob : RCControl
	{
		[XmlAttribute("Name")]
		public string Name;
		[XmlAttribute("MinVal")]
		public int MinVal;
		[XmlAttribute("MaxVal")]
		public int MaxVal;

		public Knob()
		{
			Name = null;
			MinVal = 0;
			MaxVal = 0;
		}

		public System.Collections.Generic.List<Led> GetLeds(Panels panels)
		{
			System.Collections.Generic.List<Led> leds = new System.Collections.Generic.List<Led>();
			foreach (Panel panel in panels.Controls)
			{
				if (panel.Leds != null)
				{
					foreach (Led led in panel.Leds.Controls)
					{
						// An LED belongs here when its ParentType equals the runtime class name
						// ("Knob" for this class) and its ParentId equals this Id; panels with
						// null Leds are skipped, but panels itself must not be null.
						if (led.ParentType == this.GetType().Name && led.ParentId == this.Id)
							leds.Add(led);
					}
				}
			}

			// The result is ordered by Led.CompareByIds, not by panel order.
			leds.Sort(new System.Comparison<Led>(Led.CompareByIds));

			return leds;
		}

		override public Telvilor.WebGenerator.ValidationResult Validate()
		{
			if (Telvilor.WebGenerator.Utils.IsNullOrEmpty(Name))
				return new Telvilor.WebGenerator.ValidationResult(false, "Empty Name attribute. " + GetControlDescription());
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
