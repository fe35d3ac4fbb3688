/*
 * Describes a panel control that XmlSerializer fills from XML, with one public field per child
 * element and its geometry kept as comma-separated strings. GetLeft and GetTop read the two parts
 * of PanelPosition, and GetWidth and GetHeight read the two parts of PanelSize. Validate requires
 * a PanelType and a PanelTitle, then runs the inherited size check and the size-and-position
 * check, and returns the first failure it meets.
 */
using System;
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls {
	public class Panel : RCControl {
		[XmlElement("PanelType")]
		public string PanelType;
		[XmlElement("PanelSize")]
		public string PanelSize;
		[XmlElement("PanelPosition")]
		public string PanelPosition;

		[XmlElement("PanelTitle")]
		public PanelTitle PanelTitle;

		[XmlElement("Frames")]
		public Frames Frames;

		[XmlElement("Labels")]
		public Labels Labels;

        [XmlElement("Checkboxes")]
        public Checkboxes Checkboxes;

		[XmlElement("Sliders")]
		public Sliders Sliders;

        [XmlElement("Knobs")]
        public Knobs Knobs;

		[XmlElement("Leds")]
		public Leds Leds;

        [XmlElement("Texts")]
        public Texts Texts;

		[XmlElement("Buttons")]
		public Buttons Buttons;

		[XmlElement("Images")]
		public Images Images;

		#region Constructors

		/// <summary>
		/// Checkboxes and Texts are not assigned here, but as reference fields they start as null
		/// anyway, so every child element is null until the XML supplies it.
		/// </summary>
		public Panel() {
			PanelType = null;
			PanelSize = null;
			PanelPosition = null;

			PanelTitle = null;
			Frames = null;
			Labels = null;
			Buttons = null;
			Sliders = null;
			Knobs = null;
			Leds = null;
			Images = null;
		}

		#endregion

		#region Overriden methods

		/// <summary>
		/// Each getter writes the space-stripped value back into its field, so calling it changes
		/// PanelPosition or PanelSize as later code and serialization see them. For example, "10,
		/// 20" becomes "10,20" and splits into ["10","20"], so GetLeft returns "10". A value with
		/// no comma or with two commas, such as "1,2,3", yields "".
		/// </summary>
		public override string GetLeft() {
			string res = "";

			if(PanelPosition != null) {
				PanelPosition = PanelPosition.Replace(" ", "");
				string[] tokens = PanelPosition.Split(new string[] { "," }, StringSplitOptions.None);
				if(tokens.Length == 2) {
					res = tokens[0];
				}
			}

			return res;
		}

		/// <summary>
		/// Uses the same parsing as GetLeft but takes the second token, so "10, 20" gives "20".
		/// </summary>
		public override string GetTop() {
			string res = "";

			if(PanelPosition != null) {
				PanelPosition = PanelPosition.Replace(" ", "");
				string[] tokens = PanelPosition.Split(new string[] { "," }, StringSplitOptions.None);
				if(tokens.Length == 2) {
					res = tokens[1];
				}
			}

			return res;
		}

		/// <summary>
		/// Reads PanelSize rather than PanelPosition, so "300,200" gives a width of "300", and a
		/// null or malformed size gives "".
		/// </summary>
		public override string GetWidth() {
			string res = "";

			if(PanelSize != null) {
				PanelSize = PanelSize.Replace(" ", "");
				string[] tokens = PanelSize.Split(new string[] { "," }, StringSplitOptions.None);
				if(tokens.Length == 2) {
					res = tokens[0];
				}
			}

			return res;
		}

		public override string GetHeight() {
			string res = "";

			if(PanelSize != null) {
				PanelSize = PanelSize.Replace(" ", "");
				string[] tokens = PanelSize.Split(new string[] { "," }, StringSplitOptions.None);
				if(tokens.Length == 2) {
					res = tokens[1];
				}
			}

			return res;
		}

		/// <summary>
		/// Checks run in a fixed order: PanelType, PanelTitle, CheckSize, then
		/// CheckSizeAndPosition. The two field failures append GetControlDescription to their
		/// message.
		/// </summary>
		public override Telvilor.WebGenerator.ValidationResult Validate() {
			if(Telvilor.WebGenerator.Utils.IsNullOrEmpty(PanelType)) {
				return new Telvilor.WebGenerator.ValidationResult(false, "Wrong or absent PanelType value. " + GetControlDescription());
			}
			if(Telvilor.WebGenerator.Utils.IsNullOrEmpty(PanelTitle)) {
				return new Telvilor.WebGenerator.ValidationResult(false, "Wrong or absent PanelTitle value. " + GetControlDescription());
			}

			Telvilor.WebGenerator.ValidationResult res = CheckSize();
			if(res.IsSuccessfull == false) {
				return res;
			}

			res = CheckSizeAndPosition();
			if(res.IsSuccessfull == false) {
				return res;
			}

			return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
		}

		#endregion
	}
}
