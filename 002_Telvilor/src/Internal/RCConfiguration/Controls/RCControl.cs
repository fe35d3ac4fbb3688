using System;
using System.Globalization;
using System.Xml.Serialization;
using Telvilor.WebGenerator;

namespace Telvilor.Internal.RCConfiguration.Controls
{
	/// <summary>
	/// Base of every RC layout control: Id plus the "x,y" Position and "w,h" Size of ViewControl.
	/// Children of a panel are placed relative to ParentPanel, which DeviceXml.GetAllControls sets.
	/// </summary>
	public abstract class RCControl : ViewControl
	{
		[XmlAttribute("Id")]
		public string Id;

		[XmlIgnore]
		public Panel ParentPanel;

		public abstract ValidationResult Validate();

		public virtual string GetLeft()
		{
			return GetPart(Position, 0);
		}

		public virtual string GetTop()
		{
			return GetPart(Position, 1);
		}

		public virtual string GetWidth()
		{
			return GetPart(Size, 0);
		}

		public virtual string GetHeight()
		{
			return GetPart(Size, 1);
		}

		// An unparsable value counts as 0.
		public int GetIntLeft()
		{
			return ToInt(GetLeft());
		}

		public int GetIntTop()
		{
			return ToInt(GetTop());
		}

		public int GetIntWidth()
		{
			return ToInt(GetWidth());
		}

		public int GetIntHeight()
		{
			return ToInt(GetHeight());
		}

		/// <summary>
		/// Identifies the control in validation messages, e.g. "(Button Id='3' Position='10,10' Size='60,30')".
		/// </summary>
		public string GetControlDescription()
		{
			return "(" + GetType().Name + " Id='" + Id + "' Position='" + GetLeft() + "," + GetTop() +
				"' Size='" + GetWidth() + "," + GetHeight() + "')";
		}

		/// <summary>
		/// Width and height must be positive integers.
		/// </summary>
		protected ValidationResult CheckSize()
		{
			int width, height;
			if (!int.TryParse(GetWidth(), out width) || !int.TryParse(GetHeight(), out height) || width <= 0 || height <= 0)
				return new ValidationResult(false, "Wrong or empty Size value. " + GetControlDescription());
			return ValidationResult.GetSuccefullResult();
		}

		/// <summary>
		/// Left and top must be non-negative integers, and a control inside a panel must fit in it.
		/// </summary>
		protected ValidationResult CheckSizeAndPosition()
		{
			int left, top;
			if (!int.TryParse(GetLeft(), out left) || !int.TryParse(GetTop(), out top) || left < 0 || top < 0)
				return new ValidationResult(false, "Wrong or empty Position value. " + GetControlDescription());
			if (ParentPanel != null &&
				(left + GetIntWidth() > ParentPanel.GetIntWidth() || top + GetIntHeight() > ParentPanel.GetIntHeight()))
				return new ValidationResult(false, "Control does not fit into its panel. " + GetControlDescription());
			return ValidationResult.GetSuccefullResult();
		}

		/// <summary>
		/// CSS colour "#RRGGBB" from "R,G,B" or "#RRGGBB"/"RRGGBB"; null when the value does not convert.
		/// </summary>
		protected static string GetRGBColor(string color)
		{
			if (color == null)
				return null;

			string value = color.Replace(" ", "").TrimStart('#');
			string[] parts = value.Split(',');
			byte red, green, blue;
			int rgb;
			if (parts.Length == 3 && byte.TryParse(parts[0], out red) && byte.TryParse(parts[1], out green) && byte.TryParse(parts[2], out blue))
				return String.Format("#{0:X2}{1:X2}{2:X2}", red, green, blue);
			if (value.Length == 6 && int.TryParse(value, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out rgb))
				return "#" + value.ToUpper();
			return null;
		}

		// The rule Panel uses for PanelPosition/PanelSize: spaces removed, exactly two parts, else "".
		private static string GetPart(string value, int index)
		{
			if (value == null)
				return "";
			string[] tokens = value.Replace(" ", "").Split(',');
			return tokens.Length == 2 ? tokens[index] : "";
		}

		private static int ToInt(string value)
		{
			int res;
			return int.TryParse(value, out res) ? res : 0;
		}
	}
}
